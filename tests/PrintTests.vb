Imports System.Drawing
Imports System.Drawing.Printing
Imports algebra2Solved06

''' <summary>
''' The page layout that basEffects.GlobalPrintPage computes for a solved problem, page by page as
''' a PrintDocument calls it (BeginPrint, PrintPage until HasMorePages is False, EndPrint), drawn
''' on page-sized bitmaps as Preview draws them. The body is built as frmPaper's PrintPage builds
''' it: the typed problem, then each step (explanation, then the black step line).
''' </summary>
Public Class PrintTests

    Private Const Black As String = "<C><I>-16777216<i>"
    Private Const Header As String = Black & "Galmevex - Algebra 2 Solved! - the printed page of a solved problem<c><N>" & Black & "Problem 1<c><n>"

    Private Shared Function Problem(ByVal steps As Integer, Optional ByVal explanations As Boolean = True) As String
        Dim body As String = Black & "x<E>2<e>+3x=4<c>" & vbCrLf & vbCrLf
        For i As Integer = 1 To steps
            If explanations Then body &= "Subtract 4 from both sides" & vbCrLf
            body &= Black & "x<E>2<e>+3x-4=0<c>"
            If i < steps Then body &= vbCrLf & vbCrLf
        Next
        Return body
    End Function

    Private Shared Function Pages(ByVal body As String, Optional ByVal height As Integer = 1169, Optional ByVal headerFirstPageOnly As Boolean = True, Optional ByVal footer As Boolean = True, Optional ByVal image As Image = Nothing, Optional ByVal isGeomDraw As Boolean = False) As List(Of Bitmap)
        Dim doc As New PrintDocument With {.PrintController = New PreviewPrintController}
        Dim result As New List(Of Bitmap)
        GlobalBeginPrint()
        Do
            Dim page As New Bitmap(827, height)
            Dim e As PrintPageEventArgs
            Using g As Graphics = Graphics.FromImage(page)
                g.Clear(Color.White)
                e = New PrintPageEventArgs(g, New Rectangle(100, 100, 627, height - 200), New Rectangle(0, 0, 827, height), New PageSettings)
                GlobalPrintPage(doc, e, New Font("Microsoft Sans Serif", 12), Color.FromArgb(33, 93, 198), body, image, Header, headerFirstPageOnly, footer, isGeomDraw)
            End Using
            result.Add(page)
            If Not e.HasMorePages OrElse result.Count = 20 Then Exit Do
        Loop
        GlobalEndPrint()
        Return result
    End Function

    ''' <summary>Rows (top to bottom) of the box that hold a dark pixel.</summary>
    Private Shared Function InkRows(ByVal page As Bitmap, ByVal box As Rectangle) As List(Of Integer)
        Dim rows As New List(Of Integer)
        For y As Integer = box.Top To Math.Min(box.Bottom, page.Height) - 1
            For x As Integer = box.Left To Math.Min(box.Right, page.Width) - 1
                Dim c As Color = page.GetPixel(x, y)
                If c.R < 160 AndAlso c.G < 160 Then rows.Add(y) : Exit For
            Next
        Next
        Return rows
    End Function

    ' A problem longer than a page goes on over pages; a taller paper (Page Setup) holds more of
    ' it. No step is drawn into the bottom margin, which holds the page number, and every step of
    ' every page is drawn: the dark step lines counted over the pages are the problem's.
    <Theory>
    <InlineData(1169, 3)>
    <InlineData(1400, 2)>
    Public Sub LongProblemGoesOnOverPagesThatHoldWhatFits(ByVal height As Integer, ByVal count As Integer)
        Dim printed As List(Of Bitmap) = Pages(Problem(36), height)
        Assert.Equal(count, printed.Count)
        Dim lines As Integer = 0
        For Each page As Bitmap In printed
            Dim body As List(Of Integer) = InkRows(page, New Rectangle(0, 0, 827, height - 60))
            Assert.True(body.Last() < height - 70, "a step runs into the bottom margin")
            lines += body.Where(Function(y) Not body.Contains(y - 1)).Count()
        Next
        Assert.Equal(2 + 1 + 36 * 2, lines)
    End Sub

    ' frmPrint's header choice: on the first page only, or on every page.
    <Theory>
    <InlineData(True, False)>
    <InlineData(False, True)>
    Public Sub HeaderOnFirstPageOrOnEvery(ByVal firstOnly As Boolean, ByVal onSecondPage As Boolean)
        Dim printed As List(Of Bitmap) = Pages(Problem(40), headerFirstPageOnly:=firstOnly)
        ' The header's first line reaches further right than any step.
        Dim headerBox As New Rectangle(450, 0, 377, 120)
        Assert.NotEmpty(InkRows(printed(0), headerBox))
        Assert.Equal(onSecondPage, InkRows(printed(1), headerBox).Count > 0)
    End Sub

    ' frmPrint's footer choice: "Page n" centred at the foot of each page, or nothing there.
    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub FooterNumbersEachPage(ByVal footer As Boolean)
        For Each page As Bitmap In Pages(Problem(40), footer:=footer)
            Assert.Equal(footer, InkRows(page, New Rectangle(330, 1169 - 60, 170, 60)).Count > 0)
        Next
    End Sub

    ' The problem's drawing goes on the first page under the header, centred, and the steps
    ' start below it; a geometry drawing lets them start 70 units higher.
    <Fact>
    Public Sub DrawingGoesAboveTheSteps()
        Dim drawing As New Bitmap(300, 200)
        Using g As Graphics = Graphics.FromImage(drawing)
            g.Clear(Color.Black)
        End Using
        Dim plain As Bitmap = Pages(Problem(3), image:=drawing)(0)
        Dim geom As Bitmap = Pages(Problem(3), image:=drawing, isGeomDraw:=True)(0)
        Dim picture As List(Of Integer) = InkRows(plain, New Rectangle(300, 125, 240, 900))
        Dim stepsPlain As Integer = InkRows(plain, New Rectangle(0, picture.First(), 240, 1169)).First()
        Dim stepsGeom As Integer = InkRows(geom, New Rectangle(0, picture.First(), 240, 1169)).First()
        Assert.Equal(200, picture.Count)
        Assert.True(stepsPlain > picture.Last(), "steps start over the drawing")
        Assert.InRange(stepsPlain - stepsGeom, 50, 90)
    End Sub

    ' A document typed over three lines (Mono's TextBox ends a typed line with a bare line feed)
    ' shows on its page and prints as three lines.
    <Fact>
    Public Sub DocumentLinesShowAndPrintAsLines()
        SolveTests.OnPage(
            Sub(main, paper, messages)
                main.LoadNewDocument()
                Dim doc As frmMathWord = main.MdiChildren.OfType(Of frmMathWord)().Single()
                doc.Controls.Find("TextBox1", True)(0).Text = "First line" & vbLf & "Second line" & vbLf & "Third line"
                doc.AddText()
                Dim printing As PrintDocument = GetType(frmMathWord).GetProperty("PrintDocument1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(doc)
                printing.PrintController = New PreviewPrintController
                printing.Print()
                Dim shown As Bitmap = CType(doc.Controls.Find("PictureBox1", True)(0), PictureBox).BackgroundImage
                Dim printed As Bitmap = CType(printing.PrintController, PreviewPrintController).GetPreviewPageInfo()(0).Image
                For Each page As Bitmap In {shown, printed}
                    Dim rows As List(Of Integer) = InkRows(page, New Rectangle(0, 0, page.Width, page.Height / 2))
                    Assert.Equal(3, rows.Where(Function(y) Not rows.Contains(y - 1)).Count())
                Next
            End Sub)
    End Sub

End Class
