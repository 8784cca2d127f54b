Imports System.Drawing.Drawing2D
Imports System.Text.RegularExpressions

''' <summary>
''' The graph window: an MDI child of frmMainSolved, opened by LoadNewGraph and by
''' frmPaper.GraphProblem. Each graph entry has its own input picture (NewPic) and flags.
''' </summary>
Partial Public Class frmGraph
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' True when the window was filled from a solved problem (frmPaper.GraphProblem).
    ''' </summary>
    Public CalledFromSolved As Boolean = False

    ''' <summary>
    ''' One input picture per graph entry; its Text is the entry's input string (saved in notebooks).
    ''' </summary>
    Public NewPic() As PictureBox
    ''' <summary>
    ''' Number of graph entries and the index of the entry being edited.
    ''' </summary>
    Public ProbCount As Integer = 0
    Public CurrentProb As Integer = 0
    ''' <summary>
    ''' Per entry: show the intersection points, show the slope.
    ''' </summary>
    Public ShowIntPoints() As Boolean
    Public DisplaySlope() As Boolean
    ''' <summary>
    ''' The solved problem whose area between curves is shaded (set only when gShowAreaBetweenCurve).
    ''' </summary>
    Public AreaProb As Problem

    ''' <summary>
    ''' Print options, set by frmPrint ("Graph" and "Grid").
    ''' </summary>
    Public PrintHeader As String = ""
    Public PrintLegend As Boolean = True
    Public PrintFooter As Boolean = True
    Public PrintHeaderFirstPageOnly As Boolean = True
    Public PrintGridDimensions As Integer = 15
    Public PrintGridColor As Color

    ''' <summary>
    ''' The graph holds six entries; each is drawn in its own colour, in this order.
    ''' </summary>
    Private Const MaxEntries As Integer = 6
    Private EntryColor() As Color = {Color.FromArgb(33, 93, 198), Color.FromArgb(204, 0, 0), Color.FromArgb(0, 140, 60), Color.FromArgb(153, 51, 204), Color.FromArgb(230, 120, 0), Color.FromArgb(120, 80, 40)}
    ''' <summary>
    ''' The evaluators of the entries as last plotted (Nothing for an empty entry or a point list).
    ''' </summary>
    Private Evaluators(MaxEntries - 1) As GraphEvaluate
    Private EntryPoints(MaxEntries - 1) As ArrayList
    Private EntryValid(MaxEntries - 1) As Boolean
    ''' <summary>
    ''' The window of the graph; -10 to 10 on both axes is the first view that Reset returns to.
    ''' </summary>
    Private GXMin As Single = -10
    Private GXMax As Single = 10
    Private GYMin As Single = -10
    Private GYMax As Single = 10
    Private GraphBitmap As Bitmap
    Private PaperBitmap As New Bitmap(666, 790, Imaging.PixelFormat.Format32bppRgb)
    Private newfPrint As New clsFprint
    Private IsUpdating As Boolean = False
    Private LastWizText As String = ""
    Private LastWizHelp As String = ""
    Private LastWizExtraSteps As String = ""
    Private AreaX As Integer
    Private AreaY As Integer
    Dim QI As New frmInsert

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        newfPrint.AllowedBegin = ""
        newfPrint.AllowedKeyString = "1234567890abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ()[]./*+-^~,`|{<>=?:&_%!'$"
        newfPrint.AllowedPhrases = ""
        newfPrint.Explanation = ""
        newfPrint.Font = New Font("GalmevexFont", 12)
        newfPrint.ForeColor = Color.Black
        newfPrint.IsFormatted = True
        ReDim ShowIntPoints(MaxEntries - 1)
        ReDim DisplaySlope(MaxEntries - 1)
        ReDim NewPic(MaxEntries - 1)
        ' The entry rows sit under the graph cell, one per entry, 30 pixels apart.
        For i As Integer = 0 To MaxEntries - 1
            NewPic(i) = New PictureBox
            NewPic(i).Size = New Size(500, 28)
            NewPic(i).Location = New Point(83, 596 + i * 30)
            NewPic(i).BackColor = Color.White
            NewPic(i).Cursor = Cursors.Hand
            NewPic(i).Tag = i
            NewPic(i).ContextMenu = ContextMenu1
            AddHandler NewPic(i).MouseDown, AddressOf NewPic_MouseDown
            PaperImage.Controls.Add(NewPic(i))
            DrawEntry(i)
        Next
        PaperImage.Image = PaperBitmap
        CreateGraph(False)
    End Sub

    Private Sub frmGraph_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        WoodImage.BackgroundImage = CType(MdiParent, frmMainSolved).WoodImage.BackgroundImage
        CenterPage()
        Me.Text = CStr(Me.Tag)

        QI.Visible = False
        Controls.Add(QI)
        QI.WhichScreen = 2
        QI.SetupButtons()
        AddHandler QI.DragInsertBox.MouseDown, AddressOf DragInsertBox_MouseDown
        AddHandler QI.DragInsertBox.MouseMove, AddressOf DragInsertBox_MouseMove
        AddHandler QI.DragInsertBox.MouseUp, AddressOf DragInsertBox_MouseUp
        QIAutoHide(False)
        QI.BringToFront()
        frmGraph_Activated(Me, EventArgs.Empty) ' the activation that Mono raised before Load
        ProbEntry.Focus()
    End Sub

    ''' <summary>
    ''' Mono lays the window out at its designer size during Load, scrolling the graph cell into
    ''' view, and keeps that offset when it maximizes the window: once shown at its size, the page
    ''' and the Quick Insert palette go back where Load put them.
    ''' </summary>
    Private Sub frmGraph_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        AutoScrollPosition = New Point(0, 0)
        CenterPage()
        QIAutoHide(False)
    End Sub

    ''' <summary>
    ''' The title of the graph (the window's Text) is written at the top of the paper.
    ''' </summary>
    Private Sub paperHeader()
        Using gr As Graphics = Graphics.FromImage(PaperBitmap)
            gr.Clear(Color.White)
            Dim titleFont As New Font("Arial", 18, FontStyle.Bold)
            Dim w As Single = gr.MeasureString(Text, titleFont).Width
            gr.DrawString(Text, titleFont, New SolidBrush(Color.FromArgb(33, 93, 198)), CSng(PaperBitmap.Width / 2 - w / 2), 12)
        End Using
        PaperImage.Image = PaperBitmap
        PaperImage.Refresh()
    End Sub

    ''' <summary>
    ''' A new title (a notebook's graph name, a solved problem's "Graph - ..." or a rename) is
    ''' written on the paper again.
    ''' </summary>
    Private Sub frmGraph_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.TextChanged
        paperHeader()
    End Sub

    Private Sub frmGraph_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If MdiParent Is Nothing Then Exit Sub
        GraphActivate()
        If LastWizText <> "" Then
            WizText = LastWizText
            WizHelp = LastWizHelp
            WizExtraSteps = LastWizExtraSteps
        Else
            SetWizText("Type an equation such as <C><I>" & Color.FromArgb(3, 33, 138).ToArgb() & "<i>y=2x+1<c> in the graph cell and press <C><I>" & Color.FromArgb(3, 33, 138).ToArgb() & "<i>Enter<c>, or click <C><I>" & Color.FromArgb(3, 33, 138).ToArgb() & "<i>Graph<c> on the toolbar.", "Creating_a_Graph.htm")
        End If
        AutoScroll = True
    End Sub

    Private Sub frmGraph_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        GraphDeactivate()
        LastWizText = WizText
        LastWizHelp = WizHelp
        LastWizExtraSteps = WizExtraSteps
    End Sub

    Private Sub frmGraph_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        GraphDeactivate() ' Mono raises no Deactivate for a page that closes; removing its node may choose the next page
        CloseGraph(CStr(Tag))
    End Sub

    Public Sub CenterPage()
        PaperImage.Location = New Point(Math.Max(0, (Width - PaperImage.Width) / 2 - 13), 16)
    End Sub

#Region "Entries"
    ''' <summary>
    ''' Takes getString as the input of the current entry and redraws its input picture.
    ''' </summary>
    Public Sub UpdateInput(ByVal getString As String, ByVal fromLoad As Boolean)
        ' A solved problem hands over its graph input in the solver's notation (signed terms,
        ' powers closed by ^, functions as @..&); it is shown and kept as it would be typed.
        If fromLoad AndAlso IsSolverNotation(getString) Then
            getString = FprintToInput(New StepHolder(Nothing).cleanIt(getString)).Replace("=+", "=").Replace("(+", "(").TrimStart("+"c)
        End If
        NewPic(CurrentProb).Text = getString
        If ProbEntry.Text <> getString Then
            IsUpdating = True
            ProbEntry.Text = getString
            ProbEntry.SelectionStart = getString.Length
            IsUpdating = False
        End If
        ProbCount = 0
        For i As Integer = 0 To MaxEntries - 1
            If NewPic(i).Text.Trim <> "" Then ProbCount = i + 1
        Next
        For i As Integer = 0 To MaxEntries - 1
            DrawEntry(i)
        Next
    End Sub

    Private Function IsSolverNotation(ByVal getString As String) As Boolean
        Return getString.StartsWith("+") Or getString.IndexOf("@") >= 0 Or getString.IndexOf("~;") >= 0 Or Regex.IsMatch(getString, "\^\(?[\+\-]?[\w\.`]+\)?\^")
    End Function

    ''' <summary>
    ''' Draws entry row i: its colour, its number and the entry in math notation. The row being
    ''' edited is tinted, and an entry that could not be graphed is marked.
    ''' </summary>
    Private Sub DrawEntry(ByVal i As Integer)
        Dim bm As New Bitmap(NewPic(i).Width, NewPic(i).Height)
        Using gr As Graphics = Graphics.FromImage(bm)
            If i = CurrentProb Then gr.Clear(Color.FromArgb(214, 223, 247)) Else gr.Clear(Color.White)
            gr.FillRectangle(New SolidBrush(EntryColor(i)), 6, 8, 12, 12)
            gr.DrawString(CStr(i + 1) & ".", New Font("Arial", 10, FontStyle.Bold), Brushes.Black, 22, 6)
            Dim text As String = NewPic(i).Text
            If text.Trim <> "" Then
                Dim tagged As String = FixInput(text)
                If Not EntryValid(i) And Not Evaluators(i) Is Nothing Then tagged &= "<C><I>" & Color.Gray.ToArgb & "<i>  (cannot be graphed)<c>"
                newfPrint.X = 44
                newfPrint.Y = 2
                newfPrint.fPrint(tagged, gr, False)
            End If
        End Using
        NewPic(i).Image = bm
    End Sub

    Private Sub NewPic_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        SelectEntry(CInt(CType(sender, PictureBox).Tag))
    End Sub

    ''' <summary>
    ''' Makes entry i the one being edited: the graph cell shows its input.
    ''' </summary>
    Private Sub SelectEntry(ByVal i As Integer)
        CurrentProb = i
        IsUpdating = True
        ProbEntry.Text = NewPic(i).Text
        ProbEntry.SelectionStart = ProbEntry.Text.Length
        IsUpdating = False
        For j As Integer = 0 To MaxEntries - 1
            DrawEntry(j)
        Next
        ProbEntry.Focus()
    End Sub

    Private Sub ProbEntry_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProbEntry.TextChanged
        If IsUpdating Then Exit Sub
        UpdateInput(ProbEntry.Text, False)
    End Sub

    ''' <summary>
    ''' Enter draws the graph and moves on to the next entry; the arrow keys move between entries.
    ''' </summary>
    Private Sub ProbEntry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ProbEntry.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            CreateGraph(False)
            If ProbEntry.Text.Trim <> "" And CurrentProb < MaxEntries - 1 Then SelectEntry(CurrentProb + 1)
        ElseIf e.KeyCode = Keys.Down And CurrentProb < MaxEntries - 1 Then
            e.Handled = True
            SelectEntry(CurrentProb + 1)
        ElseIf e.KeyCode = Keys.Up And CurrentProb > 0 Then
            e.Handled = True
            SelectEntry(CurrentProb - 1)
        End If
    End Sub

    ''' <summary>
    ''' Typed input in the program's display notation, as the problem page's FixInput makes it
    ''' (powers &lt;E&gt;, fractions &lt;F&gt;, roots &lt;R&gt;, f(x) &lt;O&gt;, theta &lt;Z&gt;T&lt;z&gt;).
    ''' </summary>
    Private Function FixInput(ByVal getString As String) As String
        FixInput = getString
        If FixInput.Length = 0 Then Exit Function
        Try
            FixInput = FixInput.Replace("sqrt", "~").Replace("sqr", "~")
            FixInput = FixInput.Replace("Pi", "`").Replace("pi", "`")
            FixInput = newfPrint.InsertCTags(newfPrint.InsertMTags(newfPrint.InsertETags(newfPrint.InsertRTags(newfPrint.FTagRemoveOutsideParenBrack(newfPrint.InsertJTags(newfPrint.InsertFTags(newfPrint.InsertQMarks(newfPrint.InsertAbs(FixInput)), True, True))), True), True)))
            If FixInput <> "" Then
                FixInput = newfPrint.InsertOTags(FixInput, True)
                FixInput = newfPrint.InsertSTags(FixInput)
                FixInput = newfPrint.InsertNTags(FixInput)
                FixInput = newfPrint.AbsCleanup(FixInput)
                FixInput = FixInput.Replace("T", "<Z>T<z>")
            End If
        Catch ex As Exception
            FixInput = getString
        End Try
    End Function

    ''' <summary>
    ''' The entry, in display notation (FixInput), as GraphEvaluate takes it. Terms without y on
    ''' the left go over to the right, first:
    ''' GraphEvaluate reads the x terms from the right side, so x^2+y^2=9 is taken as y^2=-x^2+9
    ''' and drawn as the circle. A y side written on the right (x=(y+2)^2+2) changes places with
    ''' the left, and polynomial sides are multiplied out with their like terms combined in
    ''' descending order, as GraphEvaluate reads a conic's coefficients term by term; the terms
    ''' without y that multiplying out the y side gives go over too: 9(x-9)^2+8(y-3)^2=9 is taken
    ''' as 8y^2-48y=-9x^2+162x-792, and 2(y-x)=4 as 2y=2x+4. Terms with y on the right go
    ''' over to the left the same way: y+x=2(y-1) is taken as -y=-x-2.
    ''' </summary>
    Private Function GraphString(ByVal tagged As String) As String
        Dim internal As String = New Problem("").addInitialPlusSigns(tagged)
        Dim eq As New EquationStr(internal)
        If eq.equal = "" Then Return tagged
        Dim changed As Boolean = Not eq.leftSide.hasVariable("y") And eq.rightSide.hasVariable("y")
        If changed Then eq = New EquationStr(eq.rightSide.str & eq.flipEqual & eq.leftSide.str)
        Dim yTerms As String = ""
        Dim moved As String = ""
        Dim negate As Func(Of String, String) = Function(term As String) If(term.StartsWith("+"), "-" & term.Substring(1), If(term.StartsWith("-"), "+" & term.Substring(1), "-" & term))
        Dim splitLeft As Action(Of ComplexPolyStr) =
            Sub(leftSide As ComplexPolyStr)
                For Each term As ComplexExprStr In leftSide.getExprAll
                    If term.hasVariable("y") Then yTerms &= term.str Else moved &= negate(term.str)
                Next
            End Sub
        splitLeft(eq.leftSide)
        If yTerms = "" Then Return tagged
        Dim rightSide As String = moved & eq.rightSide.str
        If moved <> "" Then changed = True
        If Regex.IsMatch(yTerms & rightSide, "^[0-9xy\+\-\^\(\)/\.]+$") Then
            Dim simpler As String = New PolyOper(yTerms, New ProblemInfo).simplify().last
            If simpler <> "" Then
                yTerms = "" : moved = "" : changed = True
                splitLeft(New ComplexPolyStr(simpler))
                rightSide = moved & rightSide
            End If
            simpler = New PolyOper(rightSide, New ProblemInfo).simplify().last
            If simpler <> "" Then rightSide = simpler : changed = True
            Dim rightTerms As New ComplexPolyStr(rightSide)
            If rightTerms.hasVariable("y") Then
                Dim rightX As String = ""
                For Each term As ComplexExprStr In rightTerms.getExprAll
                    If term.hasVariable("y") Then yTerms &= negate(term.str) Else rightX &= term.str
                Next
                simpler = New PolyOper(yTerms, New ProblemInfo).simplify().last
                If simpler <> "" Then yTerms = simpler
                rightSide = If(rightX = "", "0", rightX) : changed = True
            End If
        End If
        If Not changed Then Return tagged
        Return yTerms & eq.equal & rightSide
    End Function

    ''' <summary>
    ''' A list of points such as (3,4) or (9,7),(2,-7); Nothing when the entry is not one.
    ''' </summary>
    Private Shared Function ParsePoints(ByVal getString As String) As ArrayList
        If getString.IndexOf("=") >= 0 Or getString.IndexOf("<") >= 0 Or getString.IndexOf(">") >= 0 Then Return Nothing
        Dim rest As String = getString.Replace(" ", "")
        Dim pts As New ArrayList
        For Each m As Match In Regex.Matches(rest, "\(([^,()]+),([^,()]+)\)")
            pts.Add(New GraphPoint(EvaluateExpression(m.Groups(1).Value), EvaluateExpression(m.Groups(2).Value)))
            rest = rest.Replace(m.Value, "")
        Next
        If pts.Count = 0 Or rest.Replace(",", "") <> "" Then Return Nothing
        Return pts
    End Function
#End Region

#Region "Plotting"
    ''' <summary>
    ''' The curve of an equation over the window, as lines of GraphPoints: 1000 steps across x, one
    ''' line per run of x where the equation has a value (both signs for a curve with two y values
    ''' per x). The ends of a run are found by halving, so the two halves of a circle meet. Shapes
    ''' that GraphEvaluate traces itself (polar, parametric, sideways curves) come from its points,
    ''' and an equation x = c is a vertical line.
    ''' </summary>
    Public Shared Function CurveLines(ByVal graph As GraphEvaluate, ByVal xMin As Single, ByVal xMax As Single, ByVal yMin As Single, ByVal yMax As Single) As ArrayList
        Dim lines As New ArrayList
        If graph Is Nothing OrElse Not graph.checkValid Then Return lines
        If graph.isXEqual Then
            For Each plus As Boolean In New Boolean() {True, False}
                graph.getPlus = plus
                Dim x As Double = graph.evaluate(0)
                If Not graph.nothingToGraph Then
                    Dim line As New ArrayList
                    line.Add(New GraphPoint(x, yMin))
                    line.Add(New GraphPoint(x, yMax))
                    lines.Add(line)
                End If
                If Not graph.altXEqual Then Exit For
            Next
            Return lines
        End If
        If graph.hasPoints Then
            graph.createPoints(xMin, xMax, yMin, yMax)
            Dim line As ArrayList = Nothing
            Dim last As GraphPoint = Nothing
            For Each p As GraphPoint In graph.points
                If Double.IsNaN(p.y) Or Double.IsInfinity(p.y) Or Double.IsNaN(p.x) Then
                    line = Nothing
                Else
                    If line Is Nothing OrElse Jumps(last.y, p.y, yMin, yMax) Then
                        line = New ArrayList
                        lines.Add(line)
                    End If
                    line.Add(p)
                    last = p
                End If
            Next
            Return lines
        End If
        Dim branches() As Boolean
        If graph.hasMultipleYForX Then branches = New Boolean() {True, False} Else branches = New Boolean() {graph.getPlus}
        Dim stepX As Double = (CDbl(xMax) - xMin) / 1000
        For Each plus As Boolean In branches
            graph.getPlus = plus
            Dim line As ArrayList = Nothing
            Dim prevX As Double
            Dim prevY As Double
            Dim prevDefined As Boolean = False
            For i As Integer = 0 To 1000
                Dim x As Double = xMin + i * stepX
                Dim y As Double = graph.evaluate(x)
                Dim defined As Boolean = Not graph.nothingToGraph
                If i > 0 And defined <> prevDefined Then
                    Dim edge As GraphPoint = RunEnd(graph, prevX, x, prevDefined)
                    If Not edge Is Nothing Then
                        If prevDefined Then
                            line.Add(edge)
                        Else
                            line = New ArrayList
                            lines.Add(line)
                            line.Add(edge)
                        End If
                    End If
                End If
                If defined Then
                    If line Is Nothing OrElse (prevDefined AndAlso Jumps(prevY, y, yMin, yMax)) Then
                        line = New ArrayList
                        lines.Add(line)
                    End If
                    line.Add(New GraphPoint(x, y))
                Else
                    line = Nothing
                End If
                prevX = x
                prevY = y
                prevDefined = defined
            Next
        Next
        Return lines
    End Function

    ''' <summary>
    ''' Between a step where the equation has a value and one where it has none, the last x with a
    ''' value (found by halving) and its point.
    ''' </summary>
    Private Shared Function RunEnd(ByVal graph As GraphEvaluate, ByVal x1 As Double, ByVal x2 As Double, ByVal firstDefined As Boolean) As GraphPoint
        Dim inX As Double = If(firstDefined, x1, x2)
        Dim outX As Double = If(firstDefined, x2, x1)
        Dim inY As Double = graph.evaluate(inX)
        For count As Integer = 1 To 30
            Dim mid As Double = (inX + outX) / 2
            Dim y As Double = graph.evaluate(mid)
            If graph.nothingToGraph Then
                outX = mid
            Else
                inX = mid
                inY = y
            End If
        Next
        graph.evaluate(inX)
        If graph.nothingToGraph Then Return Nothing
        Return New GraphPoint(inX, inY)
    End Function

    ''' <summary>
    ''' A curve that leaves the window at the top and comes back at the bottom (or the other way)
    ''' between two steps goes through an asymptote, and is not joined across it.
    ''' </summary>
    Private Shared Function Jumps(ByVal y1 As Double, ByVal y2 As Double, ByVal yMin As Single, ByVal yMax As Single) As Boolean
        Return (y1 > yMax And y2 < yMin) Or (y1 < yMin And y2 > yMax)
    End Function

    ''' <summary>
    ''' Where the lines of one curve cross the lines of another, in the order found; a crossing
    ''' met twice (at the joint of two lines) is kept once.
    ''' </summary>
    Public Shared Function Intersections(ByVal lines1 As ArrayList, ByVal lines2 As ArrayList) As ArrayList
        Dim found As New ArrayList
        For Each l1 As ArrayList In lines1
            For Each l2 As ArrayList In lines2
                For a As Integer = 0 To l1.Count - 2
                    Dim p1 As GraphPoint = l1(a)
                    Dim p2 As GraphPoint = l1(a + 1)
                    For b As Integer = 0 To l2.Count - 2
                        Dim q1 As GraphPoint = l2(b)
                        Dim q2 As GraphPoint = l2(b + 1)
                        If Math.Max(p1.x, p2.x) < Math.Min(q1.x, q2.x) Or Math.Min(p1.x, p2.x) > Math.Max(q1.x, q2.x) Then Continue For
                        If Math.Max(p1.y, p2.y) < Math.Min(q1.y, q2.y) Or Math.Min(p1.y, p2.y) > Math.Max(q1.y, q2.y) Then Continue For
                        Dim dx1 As Double = p2.x - p1.x, dy1 As Double = p2.y - p1.y
                        Dim dx2 As Double = q2.x - q1.x, dy2 As Double = q2.y - q1.y
                        Dim den As Double = dx1 * dy2 - dy1 * dx2
                        If den = 0 Then Continue For
                        Dim t As Double = ((q1.x - p1.x) * dy2 - (q1.y - p1.y) * dx2) / den
                        Dim u As Double = ((q1.x - p1.x) * dy1 - (q1.y - p1.y) * dx1) / den
                        If t < 0 Or t > 1 Or u < 0 Or u > 1 Then Continue For
                        Dim pt As New GraphPoint(p1.x + t * dx1, p1.y + t * dy1)
                        Dim isNew As Boolean = True
                        For Each old As GraphPoint In found
                            If Math.Abs(old.x - pt.x) < 0.001 And Math.Abs(old.y - pt.y) < 0.001 Then isNew = False
                        Next
                        If isNew Then found.Add(pt)
                    Next
                Next
            Next
        Next
        Return found
    End Function

    Public Sub CreateGraph(ByVal zoomOnly As Boolean)
        Cursor = Cursors.WaitCursor
        If Not zoomOnly Then
            For i As Integer = 0 To MaxEntries - 1
                Evaluators(i) = Nothing
                EntryPoints(i) = Nothing
                EntryValid(i) = True
                Dim text As String = NewPic(i).Text.Trim
                If text <> "" Then
                    EntryPoints(i) = ParsePoints(text)
                    Dim tagged As String = FixInput(text)
                    If EntryPoints(i) Is Nothing And tagged.Contains("<C>") Then
                        ' Input whose display form marks a wrong part is not graphed, as ChapterMenu takes no problem from it.
                        Evaluators(i) = New GraphEvaluate()
                        EntryValid(i) = False
                    ElseIf EntryPoints(i) Is Nothing Then
                        Try
                            Evaluators(i) = New GraphEvaluate(GraphString(tagged), GXMin, GXMax)
                            EntryValid(i) = Evaluators(i).checkValid
                        Catch ex As Exception
                            Evaluators(i) = New GraphEvaluate()
                            EntryValid(i) = False
                        End Try
                    End If
                End If
            Next
            For i As Integer = 0 To MaxEntries - 1
                DrawEntry(i)
            Next
        End If
        DrawGraph()
        For i As Integer = 0 To MaxEntries - 1
            If Not EntryValid(i) Then
                SetWizText("The equation <C><I>" & Color.Black.ToArgb & "<i>" & FixInput(NewPic(i).Text) & "<c> cannot be graphed.", "Creating_a_Graph.htm")
                Exit For
            End If
        Next
        Cursor = Cursors.Default
    End Sub

    Private Function ToScreen(ByVal x As Double, ByVal y As Double) As PointF
        Dim px As Double = (x - GXMin) / (GXMax - GXMin) * GraphPic.Width
        Dim py As Double = GraphPic.Height - (y - GYMin) / (GYMax - GYMin) * GraphPic.Height
        ' Points far outside the window are pulled in, so the drawing stays within what GDI+ takes.
        px = Math.Max(-5000, Math.Min(5000, px))
        py = Math.Max(-5000, Math.Min(5000, py))
        Return New PointF(CSng(px), CSng(py))
    End Function

    Private Function InWindow(ByVal p As GraphPoint) As Boolean
        Return p.x >= GXMin And p.x <= GXMax And p.y >= GYMin And p.y <= GYMax
    End Function

    Private Function PointLabel(ByVal p As GraphPoint) As String
        Return "(" & Math.Round(p.x, gGraphRoundVar) & ", " & Math.Round(p.y, gGraphRoundVar) & ")"
    End Function

    ''' <summary>
    ''' Draws the graph cell: background, axes and labels as the Graph options set them, then
    ''' each entry in its colour, with its shading, points and slope, and the intersections.
    ''' </summary>
    Private Sub DrawGraph()
        Dim bm As New Bitmap(GraphPic.Width, GraphPic.Height)
        Dim curves(MaxEntries - 1) As ArrayList
        Dim labelFont As New Font("Arial", 8)
        Using gr As Graphics = Graphics.FromImage(bm)
            gr.Clear(Color.White)
            gr.SmoothingMode = SmoothingMode.AntiAlias
            Dim anyPolar As Boolean = False
            For i As Integer = 0 To MaxEntries - 1
                If Not Evaluators(i) Is Nothing AndAlso EntryValid(i) Then
                    curves(i) = CurveLines(Evaluators(i), GXMin, GXMax, GYMin, GYMax)
                    If Evaluators(i).isPolarCoor Then anyPolar = True
                End If
            Next
            DrawBackground(gr, anyPolar, labelFont)

            If gShowAreaBetweenCurve AndAlso Not AreaProb Is Nothing Then DrawArea(gr)

            For i As Integer = 0 To MaxEntries - 1
                If curves(i) Is Nothing Then Continue For
                Dim ineq As String = Evaluators(i).inequality
                Dim pen As New Pen(EntryColor(i), 2)
                If ineq = "<" Or ineq = ">" Then pen.DashStyle = DashStyle.Dash
                If gShowShadeGraph And ineq <> "=" And ineq <> "" Then ShadeInequality(gr, Evaluators(i), curves(i), ineq, EntryColor(i))
                For Each line As ArrayList In curves(i)
                    If line.Count < 2 Then Continue For
                    Dim pts(line.Count - 1) As PointF
                    For k As Integer = 0 To line.Count - 1
                        pts(k) = ToScreen(line(k).x, line(k).y)
                    Next
                    gr.DrawLines(pen, pts)
                Next
                If ShowIntPoints(i) Then DrawWholePoints(gr, Evaluators(i), EntryColor(i), labelFont)
                If DisplaySlope(i) AndAlso Evaluators(i).hasSlope Then DrawSlope(gr, Evaluators(i), EntryColor(i), labelFont)
            Next

            For i As Integer = 0 To MaxEntries - 1
                If EntryPoints(i) Is Nothing Then Continue For
                For Each p As GraphPoint In EntryPoints(i)
                    Dim s As PointF = ToScreen(p.x, p.y)
                    gr.FillEllipse(New SolidBrush(EntryColor(i)), s.X - 4, s.Y - 4, 8, 8)
                    If ShowIntPoints(i) Then gr.DrawString(PointLabel(p), labelFont, New SolidBrush(EntryColor(i)), s.X + 5, s.Y - 14)
                Next
                ' Two points given together are the ends of a segment.
                If EntryPoints(i).Count = 2 Then gr.DrawLine(New Pen(EntryColor(i), 2), ToScreen(EntryPoints(i)(0).x, EntryPoints(i)(0).y), ToScreen(EntryPoints(i)(1).x, EntryPoints(i)(1).y))
            Next

            If gShowIntersection Then
                For i As Integer = 0 To MaxEntries - 1
                    For j As Integer = i + 1 To MaxEntries - 1
                        If curves(i) Is Nothing Or curves(j) Is Nothing Then Continue For
                        For Each p As GraphPoint In Intersections(curves(i), curves(j))
                            If Not InWindow(p) Then Continue For
                            Dim s As PointF = ToScreen(p.x, p.y)
                            gr.FillEllipse(Brushes.Black, s.X - 4, s.Y - 4, 8, 8)
                            gr.DrawString(PointLabel(p), labelFont, Brushes.Black, s.X + 5, s.Y + 2)
                        Next
                    Next
                Next
            End If
            gr.DrawRectangle(Pens.Gray, 0, 0, bm.Width - 1, bm.Height - 1)
        End Using
        GraphBitmap = bm
        GraphPic.Image = bm
    End Sub

    ''' <summary>
    ''' Grid (Cartesian or polar, or none), axes, grid labels and quadrant numbers. The grid step
    ''' is gGridStep (times pi on the x axis when it is pi-based), doubled while more than 40 grid
    ''' lines would cross the window.
    ''' </summary>
    Private Sub DrawBackground(ByVal gr As Graphics, ByVal anyPolar As Boolean, ByVal labelFont As Font)
        Dim gridStep As Single = CSng(Val(gGridStep))
        If gridStep <= 0 Then gridStep = 1
        Dim xStep As Single = gridStep * gGraphInterval
        Dim yStep As Single = gridStep
        Do While (GXMax - GXMin) / xStep > 40
            xStep *= 2
        Loop
        Do While (GYMax - GYMin) / yStep > 40
            yStep *= 2
        Loop
        Dim background As Integer = gGraphBackground
        If background = 0 Then
            If anyPolar Then background = 2 Else background = 1
        End If
        Dim gridPen As New Pen(gGridColor)
        If background = 1 Then
            For k As Integer = CInt(Math.Ceiling(GXMin / xStep)) To CInt(Math.Floor(GXMax / xStep))
                gr.DrawLine(gridPen, ToScreen(k * xStep, GYMin), ToScreen(k * xStep, GYMax))
            Next
            For k As Integer = CInt(Math.Ceiling(GYMin / yStep)) To CInt(Math.Floor(GYMax / yStep))
                gr.DrawLine(gridPen, ToScreen(GXMin, k * yStep), ToScreen(GXMax, k * yStep))
            Next
        ElseIf background = 2 Then
            Dim far As Double = Math.Sqrt(Math.Max(GXMin ^ 2, GXMax ^ 2) + Math.Max(GYMin ^ 2, GYMax ^ 2))
            Dim o As PointF = ToScreen(0, 0)
            Dim r As Double = yStep
            Do While r <= far
                Dim edge As PointF = ToScreen(r, 0)
                Dim rad As Single = edge.X - o.X
                gr.DrawEllipse(gridPen, o.X - rad, o.Y - rad, 2 * rad, 2 * rad)
                r += yStep
            Loop
            For k As Integer = 0 To 23
                gr.DrawLine(gridPen, o, ToScreen(far * Math.Cos(k * Math.PI / 12), far * Math.Sin(k * Math.PI / 12)))
            Next
        End If

        Dim axisX As Single = CSng(Math.Max(GYMin, Math.Min(GYMax, 0)))
        Dim axisY As Single = CSng(Math.Max(GXMin, Math.Min(GXMax, 0)))
        If gShowXYAxis Then
            gr.DrawLine(Pens.Black, ToScreen(GXMin, axisX), ToScreen(GXMax, axisX))
            gr.DrawLine(Pens.Black, ToScreen(axisY, GYMin), ToScreen(axisY, GYMax))
        End If

        ' gLabelGrid: 0 Automatic (some numbers and the axis names), 1 the axis names, 2 every x,
        ' 3 every x and y, 4 none.
        Dim brush As New SolidBrush(Color.Black)
        If gLabelGrid = 0 Or gLabelGrid = 1 Then
            Dim xEnd As PointF = ToScreen(GXMax, axisX)
            Dim yEnd As PointF = ToScreen(axisY, GYMax)
            gr.DrawString("x", New Font("Arial", 10, FontStyle.Italic), brush, xEnd.X - 12, xEnd.Y - 18)
            gr.DrawString("y", New Font("Arial", 10, FontStyle.Italic), brush, yEnd.X + 4, yEnd.Y)
        End If
        If gLabelGrid = 0 Or gLabelGrid = 2 Or gLabelGrid = 3 Then
            Dim first As Integer = CInt(Math.Ceiling(GXMin / xStep))
            Dim last As Integer = CInt(Math.Floor(GXMax / xStep))
            Dim every As Integer = 1
            If gLabelGrid = 0 Then every = Math.Max(1, CInt(Math.Ceiling((last - first + 1) / 10)))
            For k As Integer = first To last
                If k = 0 Or k Mod every <> 0 Then Continue For
                Dim s As PointF = ToScreen(k * xStep, axisX)
                gr.DrawString(AxisNumber(k * xStep, gGraphInterval), labelFont, brush, s.X - 6, s.Y + 2)
            Next
        End If
        If gLabelGrid = 0 Or gLabelGrid = 3 Then
            Dim first As Integer = CInt(Math.Ceiling(GYMin / yStep))
            Dim last As Integer = CInt(Math.Floor(GYMax / yStep))
            Dim every As Integer = 1
            If gLabelGrid = 0 Then every = Math.Max(1, CInt(Math.Ceiling((last - first + 1) / 10)))
            For k As Integer = first To last
                If k = 0 Or k Mod every <> 0 Then Continue For
                Dim s As PointF = ToScreen(axisY, k * yStep)
                gr.DrawString(AxisNumber(k * yStep, 1), labelFont, brush, s.X + 3, s.Y - 6)
            Next
        End If

        If gShowQuadrants Then
            Dim qFont As New Font("Times New Roman", 20, FontStyle.Bold)
            Dim qBrush As New SolidBrush(Color.FromArgb(160, 160, 160))
            Dim c As PointF = ToScreen(axisY, axisX)
            Dim w As Single = GraphPic.Width
            Dim h As Single = GraphPic.Height
            gr.DrawString("I", qFont, qBrush, (c.X + w) / 2 - 6, c.Y / 2 - 14)
            gr.DrawString("II", qFont, qBrush, c.X / 2 - 12, c.Y / 2 - 14)
            gr.DrawString("III", qFont, qBrush, c.X / 2 - 18, (c.Y + h) / 2 - 14)
            gr.DrawString("IV", qFont, qBrush, (c.X + w) / 2 - 14, (c.Y + h) / 2 - 14)
        End If
    End Sub

    ''' <summary>
    ''' A grid number; on a pi-based axis it is written as a multiple of pi (π, 2π, -π/2).
    ''' </summary>
    Private Function AxisNumber(ByVal value As Double, ByVal interval As Single) As String
        If interval = 1 Then Return CStr(Math.Round(value, gGraphRoundVar))
        Dim times As Double = Math.Round(value / interval, 2)
        If times = 1 Then Return "π"
        If times = -1 Then Return "-π"
        Return times & "π"
    End Function

    ''' <summary>
    ''' The side of an inequality that holds is shaded: above the curve for y &gt; and y &gt;=,
    ''' below it for &lt;; right of the line for x &gt; c, left for x &lt; c.
    ''' </summary>
    Private Sub ShadeInequality(ByVal gr As Graphics, ByVal graph As GraphEvaluate, ByVal lines As ArrayList, ByVal ineq As String, ByVal getColor As Color)
        Dim brush As New SolidBrush(Color.FromArgb(50, getColor))
        Dim greater As Boolean = ineq.StartsWith(">")
        If graph.isXEqual Then
            For Each line As ArrayList In lines
                Dim x As Double = line(0).x
                Dim a As PointF = ToScreen(If(greater, x, GXMin), GYMax)
                Dim b As PointF = ToScreen(If(greater, GXMax, x), GYMin)
                gr.FillRectangle(brush, a.X, a.Y, b.X - a.X, b.Y - a.Y)
            Next
            Exit Sub
        End If
        Dim edgeY As Single = If(greater, GYMax, GYMin)
        For Each line As ArrayList In lines
            If line.Count < 2 Then Continue For
            Dim pts(line.Count + 1) As PointF
            For k As Integer = 0 To line.Count - 1
                pts(k) = ToScreen(line(k).x, line(k).y)
            Next
            pts(line.Count) = ToScreen(line(line.Count - 1).x, edgeY)
            pts(line.Count + 1) = ToScreen(line(0).x, edgeY)
            gr.FillPolygon(brush, pts)
        Next
    End Sub

    ''' <summary>
    ''' The points of the curve at each whole x in the window, with their coordinates.
    ''' </summary>
    Private Sub DrawWholePoints(ByVal gr As Graphics, ByVal graph As GraphEvaluate, ByVal getColor As Color, ByVal labelFont As Font)
        Dim pts As New ArrayList
        If graph.hasPoints Then
            pts = graph.integerPoints
        ElseIf Not graph.isXEqual Then
            Dim branches() As Boolean
            If graph.hasMultipleYForX Then branches = New Boolean() {True, False} Else branches = New Boolean() {graph.getPlus}
            For Each plus As Boolean In branches
                graph.getPlus = plus
                For x As Integer = CInt(Math.Ceiling(GXMin)) To CInt(Math.Floor(GXMax))
                    Dim y As Double = graph.evaluate(x)
                    If Not graph.nothingToGraph Then pts.Add(New GraphPoint(x, y))
                Next
            Next
        End If
        For Each p As GraphPoint In pts
            If Not InWindow(p) Then Continue For
            Dim s As PointF = ToScreen(p.x, p.y)
            gr.FillEllipse(New SolidBrush(getColor), s.X - 3, s.Y - 3, 6, 6)
            gr.DrawString(PointLabel(p), labelFont, New SolidBrush(getColor), s.X + 4, s.Y - 13)
        Next
    End Sub

    ''' <summary>
    ''' The slope of a line as its run and rise from the point at x = 0 (or the middle of the
    ''' window), with m = rise/run beside it.
    ''' </summary>
    Private Sub DrawSlope(ByVal gr As Graphics, ByVal graph As GraphEvaluate, ByVal getColor As Color, ByVal labelFont As Font)
        If graph.Run = 0 Then Exit Sub
        Dim x0 As Double = 0
        If x0 < GXMin Or x0 > GXMax Then x0 = (GXMin + GXMax) / 2
        Dim y0 As Double = graph.evaluate(x0)
        Dim pen As New Pen(Color.Black, 1)
        pen.DashStyle = DashStyle.Dot
        Dim a As PointF = ToScreen(x0, y0)
        Dim b As PointF = ToScreen(x0 + graph.Run, y0)
        Dim c As PointF = ToScreen(x0 + graph.Run, y0 + graph.Rise)
        gr.DrawLine(pen, a, b)
        gr.DrawLine(pen, b, c)
        Dim slope As String = CStr(graph.Rise)
        If graph.Run <> 1 Then slope = graph.Rise & "/" & graph.Run
        gr.DrawString("m = " & slope, New Font("Arial", 9, FontStyle.Bold), New SolidBrush(getColor), b.X + 4, (b.Y + c.Y) / 2 - 7)
    End Sub

    ''' <summary>
    ''' The area between the curves of a solved area problem, interval by interval.
    ''' </summary>
    Private Sub DrawArea(ByVal gr As Graphics)
        Dim brush As New SolidBrush(Color.FromArgb(70, 128, 128, 128))
        For k As Integer = 0 To AreaProb.results.areaIntervalCount - 1
            Dim d As AreaCurveData = AreaProb.results.areaBetweenCurveData(k)
            Dim upper As New GraphEvaluate("y=" & d.upperCurve, GXMin, GXMax)
            Dim lower As New GraphEvaluate("y=" & d.lowerCurve, GXMin, GXMax)
            If Not upper.checkValid Or Not lower.checkValid Then Continue For
            Dim pts As New List(Of PointF)
            For s As Integer = 0 To 100
                Dim x As Double = d.lowEnd + (d.highEnd - d.lowEnd) * s / 100
                pts.Add(ToScreen(x, upper.evaluate(x)))
            Next
            For s As Integer = 100 To 0 Step -1
                Dim x As Double = d.lowEnd + (d.highEnd - d.lowEnd) * s / 100
                pts.Add(ToScreen(x, lower.evaluate(x)))
            Next
            gr.FillPolygon(brush, pts.ToArray)
        Next
    End Sub
#End Region

#Region "Graph panel"
    Public Sub EraseGraph()
        If FMsgBox("Would you like to erase the graph?", MsgBoxStyle.YesNo, "Erase Graph", 0, False) = MsgBoxResult.No Then Exit Sub
        For i As Integer = 0 To MaxEntries - 1
            NewPic(i).Text = ""
            ShowIntPoints(i) = False
            DisplaySlope(i) = False
        Next
        AreaProb = Nothing
        CalledFromSolved = False
        CurrentProb = 0
        UpdateInput("", False)
        CreateGraph(False)
        ProbEntry.Focus()
    End Sub

    ''' <summary>
    ''' Back to the first view of the graph.
    ''' </summary>
    Public Sub ResetGraph()
        ZoomOut(True)
    End Sub

    Public Sub ZoomIn()
        Dim cx As Single = (GXMin + GXMax) / 2
        Dim cy As Single = (GYMin + GYMax) / 2
        Dim hx As Single = (GXMax - GXMin) / 4
        Dim hy As Single = (GYMax - GYMin) / 4
        GXMin = cx - hx
        GXMax = cx + hx
        GYMin = cy - hy
        GYMax = cy + hy
        CreateGraph(True)
    End Sub

    ''' <summary>
    ''' Doubles the window about its centre; resetZoom goes back to -10 to 10 instead.
    ''' </summary>
    Public Sub ZoomOut(ByVal resetZoom As Boolean)
        If resetZoom Then
            GXMin = -10
            GXMax = 10
            GYMin = -10
            GYMax = 10
        Else
            Dim cx As Single = (GXMin + GXMax) / 2
            Dim cy As Single = (GYMin + GYMax) / 2
            Dim hx As Single = GXMax - GXMin
            Dim hy As Single = GYMax - GYMin
            GXMin = cx - hx
            GXMax = cx + hx
            GYMin = cy - hy
            GYMax = cy + hy
        End If
        CreateGraph(True)
    End Sub

    ''' <summary>
    ''' An example from the graph topics (ChapterMenu's graph data) goes into the entry being
    ''' edited, or the next empty one, and is drawn.
    ''' </summary>
    Public Sub ExampleProblem()
        Cursor = Cursors.WaitCursor
        Dim chapMenu As New ChapterMenu(New ProductName(True), True)
        Dim titles As New ArrayList
        Dim subjects As New ArrayList
        For Each chapter As String In chapMenu.getChapterList()
            For Each subj As Subject In chapMenu.getSubjectsForChapter(chapter)
                If subj.title <> "" Then
                    titles.Add(subj.title)
                    subjects.Add(subj)
                End If
            Next
        Next
        Cursor = Cursors.Default
        If titles.Count = 0 Then Exit Sub
        Dim choice As String = FDropDownBox("Choose the kind of graph:", titles, titles(0), "Example Graph", 1)
        If choice = "" Then Exit Sub
        Cursor = Cursors.WaitCursor
        Dim myExample As New Example(CType(subjects(titles.IndexOf(choice)), Subject))
        myExample.isGraphExample = True
        myExample.complexity = gExampleDifficulty + 1
        Dim exampleStr As String = myExample.generate()
        If NewPic(CurrentProb).Text.Trim <> "" Then
            For i As Integer = 0 To MaxEntries - 1
                If NewPic(i).Text.Trim = "" Then
                    CurrentProb = i
                    Exit For
                End If
            Next
        End If
        UpdateInput(exampleStr, False)
        CreateGraph(False)
        Cursor = Cursors.Default
    End Sub

    Public Sub QuickInsert()
        If QI.Visible = True Then
            QI.Visible = False
        Else
            QI.Visible = True
            QI.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' A Quick Insert symbol goes into the graph cell at the caret; getSpace is where the caret
    ''' lands inside it.
    ''' </summary>
    Public Sub QIClick(ByVal getStr As String, ByVal getSpace As Integer, ByVal getDescription As String)
        ProbEntry.Focus()
        QI.StartText = ProbEntry.SelectedText
        Dim SelectionStart As Integer = ProbEntry.SelectionStart
        Dim newText As String = ProbEntry.Text
        If ProbEntry.SelectionLength > 0 Then newText = newText.Remove(SelectionStart, ProbEntry.SelectionLength)
        ProbEntry.Text = newText.Insert(SelectionStart, getStr)
        ProbEntry.SelectionStart = SelectionStart + getSpace
    End Sub

    Public Sub QIAutoHide(ByVal isHidden As Boolean)
        If isHidden Then
            QI.Left = 0
            QI.Top = ClientSize.Height - 22
        Else
            QI.Left = PaperImage.Left + PaperImage.Width / 2 - QI.Width / 2
            QI.Top = 180
        End If
    End Sub

    Private Sub DragInsertBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If (e.Button And MouseButtons.Left) <> 0 Then
            AreaX = e.X
            AreaY = e.Y
        End If
    End Sub

    Private Sub DragInsertBox_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If (e.Button And MouseButtons.Left) <> 0 Then
            AutoScroll = False
            QI.Left = QI.Left + e.X - AreaX
            QI.Top = QI.Top + e.Y - AreaY
            Update()
        End If
    End Sub

    Private Sub DragInsertBox_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If QI.Left < 0 Then QI.Left = 0
        If QI.Top < 0 Then QI.Top = 0
        If QI.Left > ClientSize.Width - 110 Then QI.Left = ClientSize.Width - 110
        If QI.Top > ClientSize.Height - 22 Then QI.Top = ClientSize.Height - 22
        AutoScroll = True
    End Sub
#End Region

#Region "Context menu"
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Dim GraphMenuText As String = FInputBox("Enter graph name:", "Rename Graph", 0, False, Text)
        If GraphMenuText.Trim = "" Then Exit Sub
        Text = GraphMenuText
        RenameNode(Text, CStr(Tag))
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        CreateGraph(False)
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        EraseGraph()
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        ResetGraph()
    End Sub

    Private Sub ContextMenu1_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenu1.Popup
        MenuItem7.Checked = ShowIntPoints(CurrentProb)
        MenuItem8.Checked = DisplaySlope(CurrentProb)
        MenuItem10.Checked = QI.Visible
    End Sub

    ''' <summary>
    ''' Show Points and Show Slope belong to the entry being edited.
    ''' </summary>
    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        ShowIntPoints(CurrentProb) = Not ShowIntPoints(CurrentProb)
        CreateGraph(True)
    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        DisplaySlope(CurrentProb) = Not DisplaySlope(CurrentProb)
        CreateGraph(True)
    End Sub

    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        QuickInsert()
    End Sub

    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        Dim newPrint As New frmPrint
        newPrint.Owner = Me
        newPrint.PrintWhat = "Grid"
        newPrint.ShowDialog()
    End Sub

    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        LoadGraphOptions()
    End Sub
#End Region

#Region "Printing"
    Public Sub PrintIt()
        Dim newPrint As New frmPrint
        ' The header holds three lines: the product name, the graph's title and today's date.
        PrintHeader = "Galmevex - " + ProductInfo.exeName
        PrintHeader += Chr(13) + Chr(10) + Text
        PrintHeader += Chr(13) + Chr(10) + Date.Today
        newPrint.Owner = Me
        newPrint.PrintWhat = "Graph"
        newPrint.TextBox1.Text = PrintHeader
        newPrint.CheckBox3.Checked = PrintLegend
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
    ''' Grid paper printing (frmPrint "Grid"): PrintGridDimensions and PrintGridColor.
    ''' </summary>
    Public Sub DoPrint2()
        GlobalPrintIt(PrintDocument2)
    End Sub

    Public Sub PrintPreview2()
        GlobalPrintPreview(PrintDocument2)
    End Sub

    Public Sub PageSetup2()
        GlobalPageSetup(PrintDocument2)
    End Sub

    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        GlobalBeginPrint()
    End Sub

    Private Sub PrintDocument1_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.EndPrint
        GlobalEndPrint()
    End Sub

    ''' <summary>
    ''' The graph goes under the header, and the legend (each entry in its colour) under the graph.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim printThis As String = ""
        If PrintLegend Then
            For i As Integer = 0 To ProbCount - 1
                If NewPic(i).Text.Trim = "" Then Continue For
                If printThis <> "" Then printThis += Chr(13) & Chr(10)
                printThis += "<C><I>" & EntryColor(i).ToArgb & "<i>" & CStr(i + 1) & ". " & FixInput(NewPic(i).Text) & "<c>"
            Next
        End If
        If printThis = "" Then printThis = " "
        Using printFont As New Font("GalmevexFont", 12)
            GlobalPrintPage(sender, e, printFont, Color.Black, printThis, GraphBitmap, PrintHeader, PrintHeaderFirstPageOnly, PrintFooter, False)
        End Using
    End Sub

    Private Sub PrintDocument2_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        GlobalPrintGraphPaper(sender, e, PrintGridColor, PrintGridDimensions)
        e.HasMorePages = False
    End Sub
#End Region

End Class
