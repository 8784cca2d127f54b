Imports System.Drawing
Imports algebra2Solved06

''' <summary>
''' The graph window: entries typed (or handed over by a solved problem or a notebook) are drawn on
''' the graph cell as GraphEvaluate evaluates them over the window, with the intersections marked;
''' and the plotting rules underneath (the curve over the window, where two curves cross).
''' </summary>
Public Class GraphTests

    Private Shared Function Lines(ByVal equation As String) As ArrayList
        Return frmGraph.CurveLines(New GraphEvaluate(equation, -10, 10), -10, 10, -10, 10)
    End Function

    Private Shared Function Cell(ByVal graph As frmGraph) As Bitmap
        Return CType(CType(graph.Controls.Find("GraphPic", True)(0), PictureBox).Image, Bitmap)
    End Function

    ''' <summary>Whether a pixel near the graph point (x, y) has the colour (window -10..10 unless given).</summary>
    Private Shared Function Inked(ByVal page As Bitmap, ByVal x As Double, ByVal y As Double, ByVal c As Color, Optional ByVal size As Double = 20) As Boolean
        Dim px As Integer = CInt((x + size / 2) / size * 500)
        Dim py As Integer = CInt(500 - (y + size / 2) / size * 500)
        For i As Integer = Math.Max(0, px - 2) To Math.Min(499, px + 2)
            For j As Integer = Math.Max(0, py - 2) To Math.Min(499, py + 2)
                Dim p As Color = page.GetPixel(i, j)
                If Math.Abs(CInt(p.R) - c.R) < 40 And Math.Abs(CInt(p.G) - c.G) < 40 And Math.Abs(CInt(p.B) - c.B) < 40 Then Return True
            Next
        Next
        Return False
    End Function

    Private Shared ReadOnly Blue As Color = Color.FromArgb(33, 93, 198)
    Private Shared ReadOnly Red As Color = Color.FromArgb(204, 0, 0)
    Private Shared ReadOnly Green As Color = Color.FromArgb(0, 140, 60)

    ' A new graph page: three typed equations are drawn together, each in its colour, with their
    ' intersections marked; zoom in, reset and the entries the notebook saves.
    <Fact>
    Public Sub TypedEquationsAreDrawnTogetherWithTheirIntersections()
        basEffects.ProductInfo = New ProductName(True) With {.isAlgebra2 = True}
        gShowIntersection = True
        Dim graph As New frmGraph
        For Each typed As String In {"y=2x+1", "y=x^2-4", "x^2+y^2=9"}
            graph.Controls.Find("ProbEntry", True)(0).Text = typed
            graph.CreateGraph(False)
            graph.CurrentProb += 1
        Next
        Assert.Equal(3, graph.ProbCount)
        Assert.Equal("y=x^2-4", graph.NewPic(1).Text)
        Dim page As Bitmap = Cell(graph)
        Assert.True(Inked(page, 0, 1, Blue), "y=2x+1")
        Assert.True(Inked(page, 2, 5, Blue), "y=2x+1")
        Assert.True(Inked(page, 0, -4, Red), "y=x^2-4")
        Assert.True(Inked(page, 3, 5, Red), "y=x^2-4")
        Assert.True(Inked(page, 0, 3, Green), "circle")
        Assert.True(Inked(page, -3, 0, Green), "circle")
        ' Line and parabola cross at x = 1 ± √6, line and circle at x = (-2 ± √44)/5.
        Assert.True(Inked(page, 1 + Math.Sqrt(6), 3 + 2 * Math.Sqrt(6), Color.Black), "intersection")
        Assert.True(Inked(page, (-2 + Math.Sqrt(44)) / 5, 1 + 2 * (-2 + Math.Sqrt(44)) / 5, Color.Black), "intersection")

        graph.ZoomIn()
        Assert.True(Inked(Cell(graph), 0, -4, Red, 10))
        Assert.False(Inked(Cell(graph), 0, -4, Red))
        graph.ResetGraph()
        Assert.True(Inked(Cell(graph), 0, -4, Red))
        gShowIntersection = False
    End Sub

    ' What a solved problem or a notebook hands over (UpdateInput from a load) is kept as typed
    ' text and drawn; a point entry with its points shown is marked.
    <Fact>
    Public Sub SolvedProblemInputIsKeptAsTypedAndDrawn()
        basEffects.ProductInfo = New ProductName(True) With {.isAlgebra2 = True}
        Dim graph As New frmGraph
        graph.NewPic(0).Text = "+y=+x^2^-4"
        graph.UpdateInput("+y=+x^2^-4", True)
        graph.CurrentProb = 1
        graph.NewPic(1).Text = "(3,5)"
        graph.ShowIntPoints(1) = True
        graph.UpdateInput("(3,5)", True)
        graph.CreateGraph(False)
        Assert.Equal("y=x^(2)-4", graph.NewPic(0).Text)
        Assert.Equal(2, graph.ProbCount)
        Assert.True(Inked(Cell(graph), 0, -4, Blue))
        Assert.True(Inked(Cell(graph), 3, 5, Red))
    End Sub

    ' The curve over the window: one line for a function; the two halves of a circle, whose ends
    ' are found at x = ±3; a hyperbola broken at its asymptote; x = c as a vertical line.
    <Theory>
    <InlineData("y=2x+1", 1, -10, 10)>
    <InlineData("y<E>2<e>=9-x<E>2<e>", 2, -3, 3)>
    <InlineData("y=<F>1/x<f>", 2, -10, 10)>
    <InlineData("x=3", 1, 3, 3)>
    <InlineData("y=sin(x)", 1, -10, 10)>
    Public Sub CurveCoversTheWindowWhereItHasValues(ByVal equation As String, ByVal count As Integer, ByVal left As Double, ByVal right As Double)
        Dim result As ArrayList = Lines(equation)
        Assert.Equal(count, result.Count)
        Dim xs As New List(Of Double)
        For Each line As ArrayList In result
            For Each p As GraphPoint In line
                xs.Add(p.x)
            Next
        Next
        Assert.InRange(xs.Min(), left - 0.001, left + 0.001)
        Assert.InRange(xs.Max(), right - 0.001, right + 0.001)
        If equation.Contains("<F>") Then
            ' Neither piece of 1/x crosses the asymptote.
            For Each line As ArrayList In result
                Assert.True(CType(line(0), GraphPoint).x * CType(line(line.Count - 1), GraphPoint).x > 0)
            Next
        End If
    End Sub

    ' The value of a function over the window: sin and cos through their stored calls, log base 10
    ' through the change of base, a line with a constant on the y side less that constant.
    <Theory>
    <InlineData("y=sin(x)", 1, 0.8415)>
    <InlineData("y=2cos(x)+1", 0, 3)>
    <InlineData("y=log(x)", 100, 2)>
    <InlineData("y=log(x)+1", 1000, 4)>
    <InlineData("y+3=x", 5, 2)>
    Public Sub FunctionsHaveTheirValues(ByVal equation As String, ByVal x As Double, ByVal y As Double)
        Dim graph As New GraphEvaluate(equation, -10, 10)
        Assert.True(graph.checkValid)
        Assert.InRange(graph.evaluate(x), y - 0.001, y + 0.001)
    End Sub

    ' Typed as the graph examples write them: a shifted ellipse and circle, a hyperbola and a
    ' parabola opening sideways are drawn through their vertices; a line whose y side holds x
    ' terms in brackets is drawn with them, one in y alone at its own height, and one with y on
    ' both sides too.
    <Theory>
    <InlineData("9(x-2)^2+8(y-3)^2=9", 1, 3, 3, 3)>
    <InlineData("(x-1)^2+(y-2)^2=9", 4, 2, 1, 5)>
    <InlineData("-2(x-2)^2+3(y-2)^2/3-3=3", 2, 2 + 2.449, 2, 2 - 2.449)>
    <InlineData("x=(y+2)^2+2", 2, -2, 6, 0)>
    <InlineData("2(y-x)=4", 4, 6, -4, -2)>
    <InlineData("2y=4", -3, 2, 5, 2)>
    <InlineData("y+x=2(y-1)", 0, 2, -2, 0)>
    Public Sub TypedConicsAreDrawnThroughTheirVertices(ByVal typed As String, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double)
        basEffects.ProductInfo = New ProductName(True) With {.isAlgebra2 = True}
        Dim graph As New frmGraph
        graph.Controls.Find("ProbEntry", True)(0).Text = typed
        graph.CreateGraph(False)
        Assert.True(Inked(Cell(graph), x1, y1, Blue), typed)
        Assert.True(Inked(Cell(graph), x2, y2, Blue), typed)
    End Sub

    ' Where two curves cross, to three places.
    <Theory>
    <InlineData("y=2x+1", "y=x<E>2<e>-4", "-1.449,3.449")>
    <InlineData("y=2x+1", "y<E>2<e>=9-x<E>2<e>", "-1.727,0.927")>
    <InlineData("y=2x+1", "x=3", "3")>
    <InlineData("y=2x+1", "y=2x-3", "")>
    Public Sub IntersectionsAreWhereCurvesCross(ByVal first As String, ByVal second As String, ByVal xs As String)
        Dim found As ArrayList = frmGraph.Intersections(Lines(first), Lines(second))
        Dim result As New List(Of String)
        For Each p As GraphPoint In found
            result.Add(Math.Round(p.x, 3).ToString(Globalization.CultureInfo.InvariantCulture))
            Assert.InRange(p.y - (2 * p.x + 1), -0.001, 0.001)
        Next
        result.Sort(Function(a, b) CDbl(Val(a)).CompareTo(CDbl(Val(b))))
        Assert.Equal(xs, String.Join(",", result))
    End Sub

    ' An entry that the display notation marks as wrong (y=)( is shown y=?)( ) cannot be graphed,
    ' at once; the line in the other cell is still drawn.
    <Fact>
    Public Sub AnEntryMarkedAsWrongCannotBeGraphed()
        basEffects.ProductInfo = New ProductName(True) With {.isAlgebra2 = True}
        Dim graph As New frmGraph
        graph.NewPic(1).Text = "y=2x+1"
        graph.Controls.Find("ProbEntry", True)(0).Text = "y=)("
        WizText = ""
        Assert.True(Threading.Tasks.Task.Run(Sub() graph.CreateGraph(False)).Wait(60000), "graphing y=)( never ends")
        Assert.Contains("cannot be graphed", WizText)
        Assert.True(Inked(Cell(graph), 2, 5, Red), "y=2x+1")
    End Sub

End Class

''' <summary>
''' The graph window from the program's start: the Graph button after a solved system of
''' equations opens its graph with both lines, and the toolbar's Insert shows the Quick Insert
''' palette on the page, whose buttons write into the graph cell; another page chosen in the
''' Notebook Explorer puts its own toolbar in place of the graph's.
''' </summary>
<Collection("SolveTests")>
Public Class GraphWindowTests

    Private Shared Function Find(ByVal parent As Control, ByVal name As String) As Control
        Return parent.Controls.Find(name, True)(0)
    End Function

    Private Shared Sub Click(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub TheGraphButtonGraphsASolvedSystemAndInsertWritesIntoTheGraphCell()
        SolveTests.OnPage(
            Sub(main, paper, messages)
                SolveTests.Answer(main, "x+y=5_x-y=1", "Solve by substitution")
                Dim presses As Integer = 0
                Do While Find(main, "StepButton").Enabled And presses < 50
                    paper.nextStep()
                    presses += 1
                Loop
                Assert.True(Find(main, "GraphButton2").Enabled)
                Click(Find(main, "GraphButton2"))
                Application.DoEvents()

                Dim graph As frmGraph = CType(main.MdiChildren(main.MdiChildren.Length - 1), frmGraph)
                Assert.Equal(2, graph.ProbCount)
                Dim cell As Drawing.Bitmap = CType(CType(Find(graph, "GraphPic"), PictureBox).Image, Drawing.Bitmap)
                ' x+y=5 in the first entry's blue through (0,5) and (5,0), x-y=1 in red through (1,0).
                Assert.True(cell.GetPixel(250, 125).B > 150 And cell.GetPixel(250, 125).R < 100)
                Assert.True(cell.GetPixel(375, 250).B > 150 And cell.GetPixel(375, 250).R < 100)
                Assert.True(cell.GetPixel(275, 250).R > 150 And cell.GetPixel(275, 250).G < 60)

                ' The palette shows over the page, within the window, and writes into the graph cell.
                Click(Find(main, "InsertButton3"))
                Dim qi As frmInsert = graph.Controls.OfType(Of frmInsert).Single()
                Assert.True(qi.Visible)
                Assert.True(graph.ClientRectangle.Contains(qi.Bounds), qi.Bounds.ToString)
                Assert.True(Find(graph, "PaperImage").Bounds.Contains(qi.Bounds), qi.Bounds.ToString)
                Find(graph, "ProbEntry").Text = ""
                Click(Find(qi, "Sine"))
                Assert.Equal("sin()", Find(graph, "ProbEntry").Text)
            End Sub)
    End Sub

    ' With a graph page active, choosing the problem's node in the Notebook Explorer shows the
    ' problem's toolbar instead of the graph's.
    <Fact>
    Public Sub TheNotebookExplorerShowsThePagesOwnToolbar()
        SolveTests.OnPage(
            Sub(main, paper, messages)
                main.LoadNewGraph()
                Dim notebook As TreeView = CType(Find(main, "TreeView1"), TreeView)
                notebook.Focus()
                notebook.SelectedNode = notebook.Nodes(0).Nodes(0).Nodes(0)
                Assert.Same(paper, main.ActiveMdiChild)
                Assert.True(Find(main, "PaperPanel").Visible)
                Assert.False(Find(main, "GraphPanel").Visible)
            End Sub)
    End Sub

End Class
