' Shows one student's scores as a grid and a drawn graph, filtered by subject and difficulty, and
' for admins adds a class ranking, per-subject averages and an editable note for the chosen
' student. RefreshAll fills the filter combos, sets IsAdmin and the class average, then calls
' populateUser, which binds DataGrid1, copies each row's leading score into NewArray and calls
' GraphIt. GraphIt redraws everything from NewArray and the shared g-prefixed display settings, so
' every toggle, mode choice and resize ends by calling it. Printing switches bar mode to curve
' mode for the page, because bars are child controls rather than pixels in the graph image.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports Lybra.Forms.Controls
Public Class frmDB
    ''' <summary>
    ''' PrintIt rebuilds this text on each print; PrintPage passes it to GlobalPrintPage.
    ''' </summary>
    Public PrintHeader As String = ""
    ''' <summary>
    ''' When True, PrintPage builds a score and date table to print with the graph; PrintIt also
    ''' uses it to set the dialog's checkbox.
    ''' </summary>
    Public PrintLegend As Boolean = True
    Public PrintFooter As Boolean = True
    Public PrintHeaderFirstPageOnly As Boolean = True
    ''' <summary>
    ''' GraphIt maps a score s to a height of BarGraph.Height * s / MaxScale, so on a 200-pixel
    ''' graph a score of 75 gives a 150-pixel bar.
    ''' </summary>
    Private MaxScale As Single = 100, MinScale As Single = 0
    ''' <summary>
    ''' Scores of the rows now in DataGrid1, in row order, stored as the text taken from the grid
    ''' and converted when used in arithmetic.
    ''' </summary>
    Private NewArray As New ArrayList
    ''' <summary>
    ''' Bar panels made by the last GraphIt, kept so ClearPics can remove and dispose them before
    ''' the next draw.
    ''' </summary>
    Private NewPic As GradientPanelXP()
    ''' <summary>
    ''' Set by RefreshAll from the Users table; it decides whether populateUser fills the admin
    ''' grids and which name PrintIt puts in the header.
    ''' </summary>
    Private IsAdmin As Boolean = False

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub frmDB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Me.Text & ": " & CurrentUser
        'Data selection by user
        DifficultyLevel.SelectedIndex = 0
        RefreshAll()
    End Sub

    Public Sub RefreshAll()
        Me.Cursor = Cursors.WaitCursor
        ' With no signed-in user nothing is queried and the form keeps its current contents.
        If CurrentUser = "" Then
            FMsgBox("This student has signed out.", MsgBoxStyle.OkOnly, "Please Sign In", 1, False)
            Exit Sub
        End If
        Dim myStr As String
        Dim myArr As ArrayList
        Dim i As Integer
        Try
            'Data selection by user
            FlatComboBox1.Items.Clear()
            FlatComboBox1.Items.Add("All Subjects")
            FlatComboBox1.SelectedIndex = 0
            ' Single quotes are doubled so the name stays inside the SQL string literal.
            myArr = GetDBData("SELECT DISTINCT UserSubject FROM UserRecords WHERE UserName='" & CurrentUser.Replace("'", "''") & "'")
            For i = 0 To myArr.Count - 1
                FlatComboBox1.Items.Add(myArr(i))
            Next
            myArr.Clear()
            'Data selection by student
            FlatComboBox4.Items.Clear()
            myArr = GetDBData("SELECT UserName FROM Users ORDER BY UserName")
            For i = 0 To myArr.Count - 1
                FlatComboBox4.Items.Add(myArr(i))
            Next
            myArr.Clear()
            ' Selecting the current user first makes populateUser show the user's own scores.
            FlatComboBox4.SelectedItem = CurrentUser

            myArr = GetDBData("SELECT UserAdmin FROM Users WHERE UserName='" & CurrentUser.Replace("'", "''") & "'")
            ' The first returned value is compared as text with "True", so the check depends on
            ' how the stored flag turns into a string.
            If myArr(0) = "True" Then
                FlatComboBox4.Visible = True
                ClassAverageLabel.Visible = True
                AdminButton.Visible = True
                IsAdmin = True
            Else
                ' The student combo at x = 0 is hidden, so the average label moves into its
                ' place. The admin view is closed in case an admin used the form before.
                FlatComboBox4.Visible = False
                ClassAverageLabel.Visible = False
                AverageLabel.Left = 0
                AdminButton.Visible = False
                IsAdmin = False
                ' SwitchMode toggles, so it is called only while the admin panel is showing, which
                ' brings back the normal view.
                If PanelMain2.Visible Then SwitchMode()
            End If
            myArr.Clear()
            ' WHERE 1 = 1 lets each optional filter be added with AND whether or not an earlier
            ' one applied; no UserName filter is used, so this averages every user.
            myStr = "SELECT AVG(UserScore) FROM UserRecords WHERE 1 = 1"
            If FlatComboBox1.Text <> "All Subjects" Then
                myStr = myStr & " AND UserSubject = '" & FlatComboBox1.Text.Replace("'", "''") & "'"
            End If
            If DifficultyLevel.Text <> "All Difficulties" Then
                myStr = myStr & " AND UserSubjectDifficulty = '" & DifficultyLevel.Text & "'"
            End If
            myArr = GetDBData(myStr)
            ' When no rows match, the value reads as an empty string, and N/A is shown instead of
            ' passing it to CDbl.
            If CStr(myArr(0)) <> "" Then
                ClassAverageLabel.Text = " -   Class Average: " & CStr(Math.Round(CDbl(myArr(0)), 2))
            Else
                ClassAverageLabel.Text = " -   Class Average: N/A"
            End If
            ' Runs last because it reads FlatComboBox4.Text and IsAdmin, which are set above.
            populateUser()
        Catch ex As Exception
            ' Any failing query in the block ends here with one general message, and later steps
            ' are skipped.
            FMsgBox("An error occurred while loading the database.", MsgBoxStyle.OkOnly, "", 2, False)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub FlatComboBox4_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlatComboBox4.SelectionChangeCommitted
        populateUser()
    End Sub

    ''' <summary>
    ''' Builds a new bitmap with the background and grid, then shows the scores by gGraphModeGrid:
    ''' bar panels (0), points (1), points joined by straight lines (2) or by a curve (3). It can
    ''' also add average and regression lines.
    ''' </summary>
    Private Function GraphIt()
        Me.Cursor = Cursors.WaitCursor
        Dim myStrProgPosition As Integer, line As Integer
        Dim newImageGraphics As Bitmap
        Dim newGraphics As Graphics
        Dim myStrProg As Integer, space As Integer, BarHeight As Integer
        Dim j As Integer, i As Integer, temp As Single, temp2 As Integer
        Dim oldPoint As Drawing.PointF
        Dim useMe As Pen
        Dim P() As PointF
        Try
            ' Old bars go first so a redraw never stacks panels; a zero height stops before a
            ' zero-height bitmap would be made.
            ClearPics()
            If BarGraph.Height = 0 Then Exit Function
            'New Graphics
            newImageGraphics = New Bitmap(BarGraph.Width, BarGraph.Height)
            newGraphics = Graphics.FromImage(newImageGraphics)

            ' A background image is scaled to fill the graph; without one, a one-pixel border is
            ' drawn.
            If BarGraph.BackgroundImage Is Nothing = False Then
                newGraphics.DrawImage(BarGraph.BackgroundImage, 0, 0, BarGraph.Width, BarGraph.Height)
            Else
                newGraphics.DrawRectangle(New Pen(Color.Black), 0, 0, BarGraph.Width - 1, BarGraph.Height - 1)
            End If

            newGraphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.None

            'Draw Vertical Axis Numbers
            If gShowGridScale Then newGraphics.DrawString("100", New Drawing.Font("Arial", 8), New SolidBrush(Color.Black), 0, 0)

            ' With MinScale 0 and MaxScale 100, i runs 10 to 90 and y = i * Height / 100 from the
            ' top. The label is 100 - i because y grows downward, so the line at i = 10 reads 90.
            For i = MinScale + 10 To MaxScale - 10 Step 10
                'Draw lines the first time
                If gShowHorizontalGrid Then
                    newGraphics.DrawLine(New Pen(Color.Black), 0, i * BarGraph.Height / MaxScale, BarGraph.Width, i * BarGraph.Height / MaxScale)
                End If

                If gShowGridScale Then
                    newGraphics.DrawString(CStr(100 - i), New Drawing.Font("Arial", 8), New SolidBrush(Color.Black), 0, i * BarGraph.Height / MaxScale)
                End If
            Next

            'smooth graph
            newGraphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
            'Draw
            BarGraph.Image = newImageGraphics

            'Get Current user's score & average
            If NewArray.Count = 0 Then Exit Function
            space = 20

            ' Bar width is the usable width (10 pixels less when the scale is shown), minus Count
            ' + 1 gaps, divided by Count and rounded to an integer.
            If gShowGridScale Then myStrProg = (BarGraph.Width - 10 - (space * (NewArray.Count + 1))) / NewArray.Count Else myStrProg = (BarGraph.Width - (space * (NewArray.Count + 1))) / NewArray.Count
            ' While bars would be narrower than the gap, the gap shrinks by one, down to 3. For
            ' example, width 300 with the scale and 10 scores stops at gap 14, because (290 - 154)
            ' / 10 rounds to a bar width of 14.
            Do Until Not ((space > 3) And (myStrProg < space))
                space -= 1

                If gShowGridScale Then myStrProg = (BarGraph.Width - 10 - (space * (NewArray.Count + 1))) / NewArray.Count Else myStrProg = (BarGraph.Width - (space * (NewArray.Count + 1))) / NewArray.Count
            Loop

            For i = 0 To NewArray.Count - 1
                'Create and position Control Arrays
                ReDim Preserve NewPic(i)
                NewPic(i) = New GradientPanelXP()
                ToolTip1.SetToolTip(NewPic(i), NewArray(i))
                'Get bar height
                BarHeight = CInt(BarGraph.Height * (NewArray(i) / MaxScale))
                'Bar position
                If i = 0 Then
                    ' The first bar starts after the 10-pixel label margin; each later bar starts
                    ' at the right edge of the one before. The gap is added in the Location line
                    ' below.
                    If gShowGridScale Then myStrProgPosition = 10 Else myStrProgPosition = 0
                Else
                    myStrProgPosition = NewPic(i - 1).Left + NewPic(i - 1).Width
                End If
                'Set properties of picture box
                NewPic(i).Location = New Point(myStrProgPosition + space, BarGraph.Height - BarHeight)
                NewPic(i).Size = New Size(myStrProg, BarHeight)
                NewPic(i).BackColor1 = gDataColor
                ' The lighter gradient end uses (c + 55 + 255) / 2 for each channel, capped at
                ' 255, so a red channel of 100 becomes 205.
                NewPic(i).BackColor2 = Color.FromArgb(Math.Min((gDataColor.R + 55 + 255) / 2, 255), Math.Min((gDataColor.G + 55 + 255) / 2, 255), Math.Min((gDataColor.B + 55 + 255) / 2, 255))
                NewPic(i).BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
                'Add control control array

                If gGraphModeGrid = 0 Then
                    BarGraph.Controls.Add(NewPic(i))
                ElseIf gGraphModeGrid = 2 Then
                    'Connect Points w/ Lines
                    If i > 0 Then newGraphics.DrawLine(New Pen(Color.Gray), myStrProgPosition + space + CInt(myStrProg / 2), BarGraph.Height - BarHeight, line, temp2)
                    line = myStrProgPosition + space + CInt(myStrProg / 2)
                    temp2 = BarGraph.Height - BarHeight
                End If
                If gGraphModeGrid = 1 Or gGraphModeGrid = 2 Or gGraphModeGrid = 3 Then
                    'Set points
                    newGraphics.FillEllipse(New SolidBrush(Color.Black), myStrProgPosition + space + CInt(myStrProg / 2) - 3, BarGraph.Height - BarHeight - 3, 6, 6)
                    If gLabelGridPoints Then newGraphics.DrawString(NewArray(i), New Drawing.Font("Arial", 8), New SolidBrush(Color.Black), myStrProgPosition + space + CInt(myStrProg / 2), BarGraph.Height - BarHeight + 1)
                End If
                ' The centre of each bar top is kept in P for the curve and the regression line.
                oldPoint.X = myStrProgPosition + space + CInt(myStrProg / 2)
                oldPoint.Y = BarGraph.Height - BarHeight
                ReDim Preserve P(i)
                P(i) = oldPoint
                BarGraph.Refresh()
            Next

            'curve
            If gGraphModeGrid = 3 And NewArray.Count > 1 Then
                newGraphics.DrawCurve(New Pen(Color.Gray), P)
            End If

            'Show Class Average
            If gShowAverageGrid Then
                ' The mean of the scores is rounded to gRoundVar places after 0.0005 is added,
                ' then drawn at y = (100 - mean) * Height / MaxScale; a mean of 70 on a 200-pixel
                ' graph gives y = 60.
                For j = 0 To NewArray.Count - 1
                    temp += NewArray(j)
                Next
                temp = Math.Round(CDec(temp / NewArray.Count) + 0.0005, gRoundVar)
                newGraphics.DrawLine(New Pen(Color.Blue), 0, (100 - temp) * BarGraph.Height / MaxScale, BarGraph.Width, (100 - temp) * BarGraph.Height / MaxScale)
            End If

            If gShowRegression = True Then
                temp = CalcSlope()
                ' The pen colour comes from the sign of the slope: green for 0 or rising, red for
                ' falling.
                If temp >= 0 Then
                    useMe = New Pen(Color.Green)
                ElseIf temp = 0 Then
                    useMe = New Pen(Color.Blue)
                Else
                    useMe = New Pen(Color.Red)
                End If
                ' A single score gets a flat line through its point, so the slope is not used for
                ' placement.
                If NewArray.Count = 1 Then
                    newGraphics.DrawLine(New Pen(Color.Blue), 0, P(0).Y, BarGraph.Width, P(0).Y)
                Else
                    ' The line runs from one bar spacing left of the first point to one spacing
                    ' right of the last, with heights taken from the fit at x = 0 and x = Count +
                    ' 1. Scores 60, 70, 80 give slope 10 and intercept 50, so the line runs from
                    ' 50 to 90.
                    newGraphics.DrawLine(useMe, P(0).X - (P(NewArray.Count - 1).X - P(NewArray.Count - 2).X), (100 - (temp * 0 + CalcYIntercept())) * BarGraph.Height / MaxScale, P(NewArray.Count - 1).X + (P(NewArray.Count - 1).X - P(NewArray.Count - 2).X), (100 - (temp * (NewArray.Count + 1) + CalcYIntercept())) * BarGraph.Height / MaxScale)
                End If
            End If

        Catch ex As Exception
            ' If drawing fails, the bar panels are removed and the rest of the method is skipped.
            ClearPics()
            Exit Function
        End Try
        Me.Refresh()
        Me.Cursor = Cursors.Default
    End Function
    ''' <summary>
    ''' Least-squares slope with the scores at x = 1 to n. With one score both the numerator and
    ''' denominator are zero, which gives NaN in floating point rather than an error.
    ''' </summary>
    Private Function CalcSlope() As Single
        Dim i As Integer, sumx As Single, sumy As Single, sumxy As Single, sumx2 As Single
        For i = 0 To NewArray.Count - 1
            sumx += (i + 1)
            sumy += NewArray(i)
            sumxy += ((i + 1) * NewArray(i))
            sumx2 += ((i + 1) ^ 2)
        Next
        Return (((NewArray.Count * sumxy) - (sumx * sumy)) / ((NewArray.Count * sumx2) - (sumx ^ 2)))
    End Function

    Private Function CalcYIntercept() As Single
        Dim i As Integer, sumx As Single, sumy As Single
        For i = 0 To NewArray.Count - 1
            sumx += (i + 1)
            sumy += NewArray(i)
        Next
        ' Equal to mean y minus slope times mean x; it works out the slope again, and GraphIt
        ' calls it twice per line.
        Return ((sumy - (CalcSlope() * sumx)) / NewArray.Count)
    End Function

    ''' <summary>
    ''' Removes and disposes the bar controls from the previous draw before new ones are added.
    ''' </summary>
    Private Sub ClearPics()
        Dim i As Integer
        If NewPic Is Nothing = False Then
            For i = 0 To NewPic.Length - 1
                BarGraph.Controls.Remove(NewPic(i))
                NewPic(i).Dispose()
            Next
        End If
    End Sub

    Public Sub populateUser()
        Me.Cursor = Cursors.WaitCursor
        ' The score column joins the score, a space and the breakdown in parentheses, which is why
        ' the loop below keeps the text before the first space as the score.
        Dim myStr As String = "SELECT UserScore & ' (' & UserScoreBreakdown & ')' as [Score (%)], UserDate as [Date] FROM UserRecords WHERE UserName = '" & FlatComboBox4.Text.Replace("'", "''") & "'"
        If FlatComboBox1.Text <> "All Subjects" Then
            myStr = myStr & " AND UserSubject = '" & FlatComboBox1.Text.Replace("'", "''") & "'"
        End If
        If DifficultyLevel.Text <> "All Difficulties" Then
            myStr = myStr & " AND UserSubjectDifficulty = '" & DifficultyLevel.Text & "'"
        End If
        ' X is the row count, which bounds the loop, and Y is the column count.
        Dim Data1 As Point = populateGrid(myStr, DataGrid1)
        NewArray.Clear()
        Dim x As Integer
        For x = 0 To Data1.X - 1
            Dim Score() As String = Split(CStr(DataGrid1(x, 0)), " ")
            NewArray.Add(Score(0))
        Next
        ' Drawn before the average query so the graph matches the grid that was just bound.
        GraphIt()
        Label17.Text = "Total: " & CStr(Data1.X) & " score(s)"
        myStr = "SELECT AVG(UserScore) FROM UserRecords WHERE UserName = '" & FlatComboBox4.Text.Replace("'", "''") & "'"
        If FlatComboBox1.Text <> "All Subjects" Then
            myStr = myStr & " AND UserSubject = '" & FlatComboBox1.Text.Replace("'", "''") & "'"
        End If
        If DifficultyLevel.Text <> "All Difficulties" Then
            myStr = myStr & " AND UserSubjectDifficulty = '" & DifficultyLevel.Text & "'"
        End If
        Dim myArr As ArrayList = GetDBData(myStr)
        If CStr(myArr(0)) <> "" Then
            AverageLabel.Text = "Average: " & CStr(Math.Round(CDbl(myArr(0)), 2))
        Else
            AverageLabel.Text = "Average: N/A"
        End If
        ' Places the class average right after the student's average so both read as one line.
        ClassAverageLabel.Left = AverageLabel.Left + AverageLabel.Width
        If CStr(myArr(0)) = "" Then
            Me.Show()
        End If
        ' The admin grids and the note follow the selected student on each reload.
        If IsAdmin = True Then
            PopulateClassRank()
            PopulateStrengths()
            LoadStudentComments()
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs the query through OleDb with the shared ConnectionString, binds the grid to the first
    ''' result table and returns rows in X and columns in Y. It has no handler of its own, so
    ''' failures reach the caller.
    ''' </summary>
    Private Function populateGrid(ByVal strSQL As String, ByVal getGrid As DataGrid) As Point
        getGrid.Enabled = False
        Dim myDataAdapter As New OleDbDataAdapter(strSQL, ConnectionString)
        Dim myDataset As New DataSet
        myDataAdapter.Fill(myDataset)
        getGrid.SetDataBinding(myDataset, myDataset.Tables(0).ToString())
        Dim myReturn As Point
        myReturn.X = myDataset.Tables(0).Rows.Count
        myReturn.Y = myDataset.Tables(0).Columns.Count
        getGrid.Enabled = True
        Return myReturn
    End Function
    Private Sub PopulateClassRank()
        ' The constant 1 fills the Rank column so the loop below can overwrite it; averages
        ' outside 0 to 100 are left out.
        Dim strSQL As String = "SELECT UserName AS [Name], AVG(UserScore) AS [Average %],1 AS [Rank] FROM UserRecords GROUP BY UserName HAVING AVG(UserScore) BETWEEN 0 And 100 ORDER BY AVG(UserScore) DESC"

        Dim Data1 As Point = populateGrid(strSQL, DataGrid2)
        Dim x As Integer, y As Integer
        For x = 0 To Data1.X - 1
            ' Rank is the row position after the descending sort, so equal averages still get
            ' different ranks in row order.
            DataGrid2(x, 2) = x + 1
            If DataGrid2(x, 0) = FlatComboBox4.Text Then
                y = x + 1
            End If
        Next
        ' y stays 0 when the selected student is not in the list, so the label reads 0/N; third of
        ' twelve reads 3/12.
        Label9.Text = "Class Rank: " & CStr(y) & "/" & CStr(Data1.X)
    End Sub

    Private Sub PopulateStrengths()
        ' Lists the selected student's average per subject, highest first.
        Dim FinalStr As String = _
        "SELECT UserSubject AS [Subject], AVG(UserScore) AS [Average %] FROM UserRecords WHERE UserName = '" & FlatComboBox4.Text.Replace("'", "''") & "' GROUP BY UserSubject HAVING AVG(UserScore) BETWEEN 0 And 100 ORDER BY AVG(UserScore) DESC"
        Dim Data As Point = populateGrid(FinalStr, DataGrid3)
    End Sub

    ''' <summary>
    ''' Toggles the two panels so that one of them is visible at a time.
    ''' </summary>
    Public Sub SwitchMode()
        If PanelMain2.Visible = False Then
            PanelLeft.Visible = False
            PanelMain2.Visible = True
        Else
            PanelLeft.Visible = True
            PanelMain2.Visible = False
        End If
    End Sub

    Private Sub LoadStudentComments()
        Dim myArr As ArrayList = GetDBData("SELECT UserNote FROM UserNotes WHERE UserName = '" & FlatComboBox4.Text.Replace("'", "''") & "'")
        ' Only the first returned note is shown.
        TextBox2.Text = CStr(myArr(0))
    End Sub
    Private Sub UpdateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateButton.Click
        ' The statement only changes an existing UserNotes row for the student and adds none.
        If ExecuteSQL("UPDATE UserNotes SET UserNote = '" & TextBox2.Text.Trim.Replace("'", "''") & "' WHERE UserName = '" & FlatComboBox4.Text.Replace("'", "''") & "'") = True Then
            FMsgBox("Student comments have been updated successfully!", MsgBoxStyle.OkOnly, "Student Comments", 3, False)
        Else
            FMsgBox("An error occurred while updating student comments.", MsgBoxStyle.OkOnly, "Student Comments", 3, False)
        End If
    End Sub

    Private Sub PrintIt()
        'Print
        Dim myPrint As New frmPrint
        ' The header has three lines: the product name, the student (the admin's choice or the
        ' signed-in user), and today's date.
        PrintHeader = "Galmevex - " & ProductInfo.exeName
        If IsAdmin = True Then
            PrintHeader = PrintHeader & vbNewLine & FlatComboBox4.Text
        Else
            PrintHeader = PrintHeader & vbNewLine & CurrentUser
        End If
        PrintHeader = PrintHeader & vbNewLine & CStr(Date.Today)
        myPrint.Owner = Me
        myPrint.PrintWhat = "Data"
        myPrint.TextBox1.Text = PrintHeader
        myPrint.CheckBox3.Checked = PrintLegend
        myPrint.ShowDialog()
    End Sub
    Public Sub DoPrint()
        ' This method and the two below are public entry points that pass PrintDocument1 to the
        ' shared print helpers.
        GlobalPrintIt(PrintDocument1)
    End Sub

    Public Sub PrintPreview()
        GlobalPrintPreview(PrintDocument1)
    End Sub

    Public Sub PageSetup()
        GlobalPageSetup(PrintDocument1)
    End Sub

    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        GlobalBeginPrint()
    End Sub

    Private Sub PrintDocument1_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.EndPrint
        GlobalEndPrint()
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim AddLegend As String
        Dim BackAva As Boolean = False
        Dim TempImage As System.Drawing.Image
        Dim TempMode As Integer

        ' In bar mode the bars are controls, not pixels in BarGraph.Image, so the page would show
        ' no data; curve mode with no background is drawn for the page and put back after.
        If gGraphModeGrid = 0 Then
            TempImage = BarGraph.BackgroundImage
            TempMode = gGraphModeGrid
            BarGraph.BackgroundImage = Nothing
            gGraphModeGrid = 3

            BackAva = True
            GraphIt()
        End If
        AddLegend = ""
        If PrintLegend Then
            ' The angle-bracket tags are markup for GlobalPrintPage, with <T>200<t> as the gap
            ' before the date column; each row is read from DataGrid1 using NewArray's count.
            AddLegend = FlatComboBox1.Text & " - " & DifficultyLevel.Text & vbNewLine & vbNewLine & "<U>Score (%)<u><T>200<t><U>Date/Time<u>" & vbNewLine
            For myStrProgPosition As Integer = 0 To NewArray.Count - 1
                AddLegend = AddLegend & DataGrid1(myStrProgPosition, 0) & "<T>200<t>" & DataGrid1(myStrProgPosition, 1)
                AddLegend = AddLegend & vbNewLine
            Next
            ' The last word of the label is used, so "Average: 82.5" gives 82.5 and "Average: N/A"
            ' gives N/A.
            Dim avgParts() As String = AverageLabel.Text.Split(" ")
            AddLegend = AddLegend & vbNewLine & "Average: " & avgParts(avgParts.Length - 1)
        End If
        ' The Using block disposes the font once the page is rendered.
        Using printFont As New Font("Microsoft Sans Serif", 12)
            GlobalPrintPage(sender, e, printFont, Color.Black, AddLegend, BarGraph.Image, PrintHeader, PrintHeaderFirstPageOnly, PrintFooter, False)
        End Using

        If BackAva Then
            BarGraph.BackgroundImage = TempImage
            gGraphModeGrid = TempMode
            GraphIt()
        End If
    End Sub

    Private Sub ContextMenu1_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenu1.Popup
        ' Each time the menu opens, its checks are read again from the shared flags.
        MenuItem1.Checked = gShowRegression
        MenuItem2.Checked = gShowAverageGrid
        MenuItem3.Checked = gShowHorizontalGrid
        MenuItem4.Checked = gShowGridScale
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        FlipOption(MenuItem1.Checked, gShowRegression)
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        FlipOption(MenuItem2.Checked, gShowAverageGrid)
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        FlipOption(MenuItem3.Checked, gShowHorizontalGrid)
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        FlipOption(MenuItem4.Checked, gShowGridScale)
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        ' The owner must be a frmMainSolved or the cast throws; the graph is redrawn after
        ' ShowOptions returns.
        CType(Me.Owner, frmMainSolved).ShowOptions(6)
        GraphIt()
    End Sub

    ''' <summary>
    ''' The Checked properties are passed ByRef, so VB copies the flipped value back into the menu
    ''' item after the call, and the shared flag gets the same value.
    ''' </summary>
    Private Sub FlipOption(ByRef GetMenuOption As Boolean, ByRef GetOption As Boolean)
        If GetMenuOption Then
            GetMenuOption = False
        Else
            GetMenuOption = True
        End If
        GetOption = GetMenuOption
        GraphIt()
    End Sub

    Private Sub AdminButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdminButton.Click
        SwitchMode()
    End Sub

    Private Sub BarGraph_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BarGraph.SizeChanged
        ' Bar width and position depend on the current size, so any resize redraws.
        GraphIt()
    End Sub

    ''' <summary>
    ''' Clears all four mode checks so the caller can check just one, like a radio group.
    ''' </summary>
    Private Sub UncheckGraphMode()
        MenuItem13.Checked = False
        MenuItem14.Checked = False
        MenuItem15.Checked = False
        MenuItem16.Checked = False
    End Sub

    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        UncheckGraphMode()
        MenuItem13.Checked = True
        gGraphModeGrid = 0
        GraphIt()
    End Sub

    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        UncheckGraphMode()
        MenuItem14.Checked = True
        gGraphModeGrid = 1
        GraphIt()
    End Sub

    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        UncheckGraphMode()
        MenuItem15.Checked = True
        gGraphModeGrid = 2
        GraphIt()
    End Sub

    Private Sub MenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem16.Click
        UncheckGraphMode()
        MenuItem16.Checked = True
        gGraphModeGrid = 3
        GraphIt()
    End Sub

    ''' <summary>
    ''' The check is set from gGraphModeGrid each time the menu opens; a value outside 0 to 3 leaves
    ''' none checked.
    ''' </summary>
    Private Sub MenuItem11_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem11.Popup
        UncheckGraphMode()
        If gGraphModeGrid = 0 Then
            MenuItem13.Checked = True
        ElseIf gGraphModeGrid = 1 Then
            MenuItem14.Checked = True
        ElseIf gGraphModeGrid = 2 Then
            MenuItem15.Checked = True
        ElseIf gGraphModeGrid = 3 Then
            MenuItem16.Checked = True
        End If
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        PageSetup()
    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        PrintIt()
    End Sub

    Private Sub PrintButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        PrintIt()
    End Sub

    Private Sub HelpMeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpMeButton.Click
        ' Opens the help page at the anchor for viewing data.
        LaunchHelp("Student_Data.htm#Viewing_Data")
    End Sub

    Private Sub DifficultyLevel_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles DifficultyLevel.SelectionChangeCommitted
        ' Filter changes reload only the per-student data; the class average label is recomputed
        ' only by RefreshAll.
        populateUser()
    End Sub

    Private Sub FlatComboBox1_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlatComboBox1.SelectionChangeCommitted
        populateUser()
    End Sub

End Class
