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

End Class
