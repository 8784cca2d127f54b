' Turns a bitmap of a written expression into a text string. decode saves the input to a work
' file, and createSortedImageList reloads it as a brightness grid, optionally downsamples and
' contrast-stretches it, lets scanImage fill locatedChars with character boxes, and lets
' setCharacters load the label alphabet. Each box, taken left to right from sortChars, is cropped
' to 28 by 28 by getUsableChar, flattened by getMatrix and passed to r1.predict, r2.predict and
' r2.generate; the strongest class slot above a floor names its character. createExpression then
' groups the labelled boxes into rows with findLevels, links superscripts with mergeExponents,
' builds row extents and fraction links with findFractions, and joins the text with buildLevelStr.
' These steps share locatedChars, levels, characters, classes, avgW and avgH through fields, so
' they must run in that order.
Imports System.Xml.Serialization
Imports System.IO

Public Class ImageDecode

    Dim fp As clsFprint = New clsFprint()
    ''' <summary>
    ''' Untyped, so it holds an Object and is read through CBool. When true, decode works at scale 1
    ''' and createSortedImageList skips quickCompress; when false, the grid is downsampled by 3.
    ''' </summary>
    Public noCompress = True
    Private startStr As String
    Private endStr As String
    Private typeInAnswer As String
    Private correctAnswer As Integer

    ''' <summary>
    ''' Field initializers run as part of construction, so if this image file cannot be opened the
    ''' constructor throws before its body runs.
    ''' </summary>
    Dim getBitmap1 As System.Drawing.Bitmap = New System.Drawing.Bitmap("C:\Users\demo\Pictures\back.bmp")
    ''' <summary>
    ''' Side length of the square canvas that relocateImage copies a character's bounding box into.
    ''' </summary>
    Dim sizeSq As Integer = 16
    Dim firstLayer As Integer = 256
    Dim secondLayer As Integer = 100
    Dim thirdLayer As Integer = 100
    ''' <summary>
    ''' Starts at 23, but setCharacters replaces it with the number of distinct label characters;
    ''' decode scans this many output slots.
    ''' </summary>
    Dim classes As Integer = 23
    Dim fontSize As Integer = 35
    ''' <summary>
    ''' Distinct one-character strings in order of first appearance in the label file; a class index
    ''' found in decode is used directly as an index here.
    ''' </summary>
    Dim characters As New ArrayList()
    ''' <summary>
    ''' Character boxes found by scanImage, later replaced in decode by only the boxes that received
    ''' a label; findFractions and buildLevelStr look boxes up here by exponentId.
    ''' </summary>
    Dim locatedChars As New ArrayList()
    Dim used(,) As Boolean
    Dim sorted As New ArrayList()
    ''' <summary>
    ''' Mean box height and width over the last list passed to sortChars. findLevels later
    ''' overwrites avgW with its own mean, and the row, exponent and fraction tests scale their
    ''' tolerances by these two values.
    ''' </summary>
    Dim avgH As Single
    Dim avgW As Single = 0
    Dim r1 As RBMf = New RBMf(28 * 28, 500, False, True, False)
    Dim r2 As RBMf = New RBMf(500 + classes, 1000, False, True, False)
    ''' <summary>
    ''' Boxes that decode managed to label, in sortChars order.
    ''' </summary>
    Dim lists As New ArrayList()
    ''' <summary>
    ''' Rows of boxes built by findLevels; buildLevelStr reads it by row index, so findFractions and
    ''' buildLevelStr must see the same list.
    ''' </summary>
    Dim levels As New ArrayList()

    Public Sub New()
        r1.readWeights("C:\Users\demo\Desktop\Galmevex\Testing\simpchar_1.txt")
    End Sub

    Public Function getMatrix(ByVal bmp As Bitmap) As Single()
        ' Walks columns, then rows, so pixel (i, j) lands at i times the height plus j; for a
        ' 28-pixel-high image, pixel (2, 5) goes to index 61. The bound is width times height,
        ' which in VB gives one extra trailing element that stays zero.
        Dim ret((bmp.Size.Width * bmp.Size.Height)) As Single
        For i = 0 To bmp.Size.Width - 1
            For j = 0 To bmp.Size.Height - 1
                Dim col As Color = bmp.GetPixel(i, j)
                ' Inverts the red channel into 0..1 so that ink scores high: red 255 gives 0, and
                ' red 51 gives 0.8.
                ret(i * bmp.Size.Height + j) = ((255 - CType(col.R, Single)) / 255)
            Next
        Next
        Return ret
    End Function
    Public Function getMatrix(ByVal img(,) As Single, ByVal w As Integer, ByVal h As Integer) As Single()
        ' Same column-major layout as the Bitmap overload, but with exactly w*h entries.
        ' Subtracting from 1 turns a brightness grid into ink strength, so a 28 by 28 crop yields
        ' the 784 values decode passes on.
        Dim ret(w * h - 1) As Single
        For i = 0 To w - 1
            For j = 0 To h - 1
                ret((i * h) + j) = 1 - img(i, j)
            Next
        Next
        Return ret
    End Function
    '''''''' Relocate image - removes extra white spaces ''''''''''
    Private Function relocateImage(ByVal img As System.Drawing.Bitmap) As System.Drawing.Bitmap
        ' Copies the dark part of img (red below 100) into the top-left corner of a white bitmap
        ' sizeSq pixels square. mx and my start at 500 as "no pixel yet" markers; for an image
        ' with no dark pixel, the copy loop runs from 500 to 0, does nothing, and a blank canvas
        ' is returned. The bounding box must fit within sizeSq on each side, since SetPixel throws
        ' outside the canvas.
        Dim lx As Integer
        Dim ly As Integer
        Dim mx As Integer = 500
        Dim my As Integer = 500
        lx = 0
        ly = 0
        Dim ret As System.Drawing.Bitmap = New System.Drawing.Bitmap(sizeSq, sizeSq)
        For i = 0 To ret.Size.Width - 1
            For j = 0 To ret.Size.Height - 1
                ret.SetPixel(i, j, System.Drawing.Color.White)
            Next
        Next
        For i = 0 To img.Size.Width - 1
            For j = 0 To img.Size.Height - 1
                Dim col As Color = img.GetPixel(i, j)
                'find bounding box of char
                If col.R < 100 Then
                    If i < mx Then mx = i
                    If i > lx Then lx = i
                    If j < my Then my = j
                    If j > ly Then ly = j
                End If
            Next
        Next
        Dim newX As Integer = 0
        Dim newY As Integer = 0
        For i = mx To lx
            newY = 0
            For j = my To ly
                ret.SetPixel(newX, newY, img.GetPixel(i, j))
                newY += 1
            Next
            newX += 1
        Next
        Return ret
    End Function
    '''' Associates characters with their output neurons ''''
    Public Function setCharacters()
        ' Runs only while characters is empty, so the label file is read once per instance and
        ' later calls return at once. Each line holds its label after ";;;", and a line without
        ' that separator makes the index throw.
        If characters.Count = 0 Then
            Dim file As System.IO.StreamReader
            file = System.IO.File.OpenText("C:\Users\demo\Desktop\Galmevex\Testing\char_sample.txt")
            Dim cA As String
            Do While file.Peek() >= 0
                cA = System.Text.RegularExpressions.Regex.Split(file.ReadLine(), ";;;")(1)
                ' Strips tokens that are not single glyphs before splitting into characters:
                ' "sqrt(x^2)" becomes "(x2)", giving the classes "(", "x", "2" and ")".
                cA = cA.Replace("sqrt", "")
                cA = cA.Replace("^", "")
                cA = cA.Replace("/", "")
                cA = cA.Replace(" ", "")
                Dim tmpS As String
                For Each c As Char In cA.ToCharArray()
                    tmpS = c
                    ' ArrayList.Contains compares with Equals, so strings match by value and each
                    ' character is added once; its position becomes its class index.
                    If characters.Contains(tmpS) = False Then
                        characters.Add(tmpS)
                    End If
                Next
            Loop
            file.Close()
            ' r2 is recreated with the new class count in its first argument before readWeights,
            ' so the object the file is read into has that size; decode reads class slots starting
            ' at offset 500 to match.
            classes = characters.Count
            r2 = New RBMf(500 + classes, 1000, False, True, False)

            r2.readWeights("C:\Users\demo\Desktop\Galmevex\Testing\simpchar_2.txt")
        End If
    End Function
    Public Function createVector(ByVal img As Bitmap) As Single()

    End Function
    ''' <summary>
    ''' Maps a 0..1 grid to gray pixels by multiplying by 255 and converting to Integer with
    ''' banker's rounding, so 0.5 becomes 128; a value outside 0..1 makes FromArgb throw.
    ''' </summary>
    Private Function createImage(ByVal img(,) As Single, ByVal w As Integer, ByVal h As Integer) As Bitmap
        Dim newMap As New Bitmap(w, h)
        For i = 0 To w - 1
            For j = 0 To h - 1
                newMap.SetPixel(i, j, Color.FromArgb(255 * img(i, j), 255 * img(i, j), 255 * img(i, j)))
            Next
        Next
        Return newMap
    End Function
    Private Function createSortedImageList(ByVal f As String, ByVal redux As Integer) As Single(,)
        ' Loading a Bitmap by path locks the file until Dispose, which is why bmp is disposed
        ' before the later steps; decode overwrites the same work file on every call.
        Dim bmp As New Bitmap(f)
        Dim compressed As Single(,)
        Dim compressed2 As Single(,)
        Dim finaldImg As Single(,)
        Dim start As Long = Now.Ticks
        compressed = getBrightness(bmp)
        ' The downsampled size is the floor of each side divided by redux, minus one: a 300-pixel
        ' width with redux 3 gives 99 columns.
        Dim nw As Integer = Int(bmp.Width / redux) - 1
        Dim nh As Integer = Int(bmp.Height / redux) - 1
        Dim M As Single = 0
        If CBool(noCompress) = True Then
            compressed2 = compressed.Clone
            nw = bmp.Width
            nh = bmp.Height
        Else
            compressed2 = quickCompress(compressed, 1, bmp.Width, bmp.Height, redux, nw, nh)
        End If
        bmp.Dispose()
        ' scanImage applies a fixed 0.9 threshold to this stretched grid, so the boxes it finds
        ' depend on the stretch.
        finaldImg = improveContrast(compressed2, nw, nh, False)
        Dim newMap As Bitmap = createImage(finaldImg, nw, nh)
        Dim newestMap As Bitmap = scanImage(finaldImg, nw, nh, redux)
        ' Must run before decode scores any box, since it sets classes and the size r2 is built
        ' with.
        setCharacters()
        ' Returns the full-resolution brightness grid from getBrightness, not the stretched one;
        ' scanImage has already multiplied each box by redux, so box coordinates index this grid.
        Return compressed
    End Function
    Public Function quickCompress(ByVal img(,) As Single, ByVal range As Integer, ByVal w As Integer, ByVal h As Integer, ByVal redux As Integer, ByVal nw As Integer, ByVal nh As Integer) As Single(,)
        ' Samples every redux-th column and row starting at 1 and sums the 3 by 3 neighbourhood
        ' around each sample, leaving out the last row and column of the source. Dividing by redux
        ' squared gives the neighbourhood mean only for redux 3, which is the value decode uses
        ' when compression is on. For example, i = 1, j = 1 averages the nine pixels in columns
        ' and rows 0 to 2. x starts at the Integer default of zero, and samples beyond the (nw+1,
        ' nh+1) result are dropped by the bounds check.
        Dim nwi As Integer = nw
        Dim nhi As Integer = nh
        Dim x As Integer
        Dim y As Integer
        Dim ret(nwi, nhi) As Single
        For i = 1 To w - 1 Step redux
            y = 0
            For j = 1 To h - 1 Step redux
                Dim sum As Single = 0
                For m = i - 1 To i + 1
                    For n = j - 1 To j + 1
                        If n < h - 1 And m < w - 1 Then
                            sum += img(m, n)
                        End If
                    Next
                Next
                If x <= nwi And y <= nhi Then
                    ret(x, y) = (sum) / (redux * redux)
                    y += 1
                End If
            Next
            x += 1
        Next
        Return ret
    End Function

    Public Function getUsableChar(ByVal img(,) As Single, ByVal c As Coordinates, ByVal outSize As Integer) As Single(,)
        ' The longer side of the box sets the scale so the whole character fits: a 14 by 20 box
        ' with outSize 28 gives 1.4, and compressPicture pads the short side with white. Both
        ' branches call compressPicture the same way; only the ratio differs. The final stretch
        ' ignores pixels that are exactly white, so that padding does not fix the top of the
        ' range.
        Dim ret(outSize, outSize) As Single
        Dim grabbed(,) As Single = grabImage(img, c)
        If grabbed IsNot Nothing Then
            Dim increase As Single = 0
            If c.w > c.h Then
                increase = outSize / c.w
                ret = compressPicture(grabbed, increase, outSize, c.w, c.h)
            Else
                increase = outSize / c.h
                ret = compressPicture(grabbed, increase, outSize, c.w, c.h)
            End If
            ret = improveContrast(ret, outSize, outSize, True)
        End If
        Return ret
    End Function
    ''''''''''''''' Main Decode Method '''''''''''''''''''''
    Public Function decode(ByVal bmp As Bitmap) As String
        ' Clears the per-call lists so that boxes from a previous image do not carry over.
        sorted = New ArrayList
        levels = New ArrayList
        locatedChars = New ArrayList
        lists = New ArrayList

        ' Scale factor for quickCompress and for mapping boxes back: 3 when compressing, 1 when
        ' noCompress is true.
        Dim l1 As Integer = 3
        If CBool(noCompress) = True Then
            l1 = 1
        End If
        Dim str1 As String = "C:\Users\demo\Desktop\Galmevex\Testing\Images\Used\ts2.bmp"
        Dim nimg As Image
        If str1.EndsWith("g") Then
            nimg = Image.FromFile(str1)
            str1 = "C:\Users\demo\Desktop\Galmevex\Testing\Images\tmp.bmp"
            nimg.Save(str1)
        End If
        str1 = "C:\Users\demo\Desktop\Galmevex\Testing\Images\tmp.bmp"
        ' The input is written to the work file because createSortedImageList reads its image by
        ' path.
        bmp.Save(str1)
        ' Fills locatedChars as a side effect and returns the full-size brightness grid that the
        ' boxes refer to.
        Dim sortedImg As Single(,) = createSortedImageList(str1, l1)
        Dim address As Long = Now.Ticks
        ' Also sets avgH and avgW, which the later tolerance tests read.
        sorted = sortChars(locatedChars)
        For Each c As Coordinates In sorted
            Dim sortedc As Single(,) = getUsableChar(sortedImg, c, 28)
            ' The cropped character is flattened to 784 ink values, matching the 28 * 28 first
            ' argument r1 was constructed with.
            Dim m0() As Single = getMatrix(sortedc, 28, 28)
            Dim m1() As Single = r1.predict(m0, True, classes, False)
            Dim m2() As Single = r2.predict(m1, True, 0, False)
            Dim m3() As Single = r2.generate(m2)
            Dim guess As Integer = -1
            Dim guess_mag As Single = 0
            Dim guessImg As Bitmap = createImage(sortedc, 28, 28)
            ' Each crop is written to the same file, so after the loop the file holds the last
            ' one.
            guessImg.Save("C:\Users\demo\Desktop\Galmevex\Testing\Images\tmp_samp.bmp")
            ' Picks the strongest class slot, read from index 500 onward of m3, that also exceeds
            ' 0.05. For example, slots 0.03, 0.40 and 0.20 give guess 1 and characters(1); if no
            ' slot passes 0.05, the box stays unlabelled and is left out of lists.
            For i = 0 To classes - 1
                If m3(500 + i) > guess_mag And m3(500 + i) > 0.05 Then
                    guess_mag = m3(500 + i)
                    guess = i
                End If
            Next
            If guess >= 0 Then
                c.character = characters(guess)
                lists.Add(c)
            End If
        Next
        ' From here on, locatedChars holds only labelled boxes, so createExpression works with
        ' recognized characters only.
        locatedChars = New ArrayList()
        For Each cl As Coordinates In lists
            locatedChars.Add(cl)
        Next

        Dim fs As String = createExpression()
        Return fs
    End Function

    Public Function contrastChar(ByVal bmp As Bitmap) As Bitmap
        Return bmp
    End Function
    Public Function scaleImage(ByVal bmp As Bitmap, ByVal ratio As Single, ByVal size As Integer) As Bitmap
        ' Draws bmp scaled by ratio into the top-left of a canvas size pixels square, then paints
        ' white every column from the scaled width on and every row from the scaled height on, so
        ' the uncovered area is white instead of the transparent default. For example, a 20 by 10
        ' image at ratio 1.4 into 28 draws 28 by 14, and rows 14 to 27 are whitened. Any part of
        ' the scaled image beyond size is clipped.
        Dim w As Integer = ratio * bmp.Width
        Dim h As Integer = ratio * bmp.Height
        Dim w2 As Integer = w
        Dim h2 As Integer = h
        If w > h Then
            h = w
        End If
        If h > w Then
            w = h
        End If
        Dim newb As Bitmap = New Bitmap(size, size)
        Dim finalG As Graphics = Graphics.FromImage(newb)
        finalG.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        finalG.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality
        finalG.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
        finalG.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        finalG.DrawImage(bmp, New Rectangle(0, 0, ratio * bmp.Width, ratio * bmp.Height), New Rectangle(0, 0, bmp.Width, bmp.Height), GraphicsUnit.Pixel)
        finalG.Dispose()
        For i = w2 To size - 1
            For j = 0 To size - 1
                newb.SetPixel(i, j, Color.White)
            Next
        Next
        For i = h2 To size - 1
            For j = 0 To size - 1
                newb.SetPixel(j, i, Color.White)
            Next
        Next
        Return newb
    End Function

    Public Function pureScaleImage(ByVal bmp As Bitmap, ByVal ratio As Single) As Bitmap
        ' Uses the same high-quality bicubic scaling as scaleImage, but the canvas takes the
        ' scaled size exactly, with Integer conversion rounding each side.
        Dim w As Integer = ratio * bmp.Width
        Dim h As Integer = ratio * bmp.Height
        Dim newb As Bitmap = New Bitmap(w, h)

        Dim finalG As Graphics = Graphics.FromImage(newb)
        finalG.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        finalG.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality
        finalG.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
        finalG.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic

        finalG.DrawImage(bmp, New Rectangle(0, 0, ratio * bmp.Width, ratio * bmp.Height), New Rectangle(0, 0, bmp.Width, bmp.Height), GraphicsUnit.Pixel)
        finalG.Dispose()
        Return newb
    End Function
    Public Function compressPicture(ByVal bmpIn(,) As Single, ByVal ratio As Single, ByVal outSize As Integer, ByVal w As Integer, ByVal h As Integer) As Single(,)
        ' Resamples a w by h grid onto a grid outSize pixels square. Output pixel (i, j) maps back
        ' to source point (i / ratio, j / ratio) and averages samples from that point minus
        ' 1/ratio to plus 1/ratio, stepping by half of 1/ratio, so about 25 samples; Single
        ' indexes are rounded to even on conversion. For example, ratio 2 and i = 3 give pX 1.5
        ' and k = 1, 1.25, 1.5, 1.75 and 2, read as columns 1, 1, 2, 2 and 2.
        Dim nw As Integer = ratio * w
        Dim nh As Integer = ratio * h
        If nw > nh Then
            nh = nw
        End If
        If nh > nw Then
            nw = nh
        End If
        Dim flc(outSize - 1, outSize - 1) As Single

        Dim square As Object = 1 / ratio
        Dim bias As Single = Math.PI * square ^ 2
        Dim radius As Single = (Math.PI * square) * 2
        For i = 0 To outSize - 1
            For j = 0 To outSize - 1
                Dim bx As Single = 0
                Dim by As Single = 0
                Dim pX As Single = i / ratio
                Dim pY As Single = j / ratio
                Dim tally As Single = 0
                Dim xSum As Single = 0
                Dim ySum As Single = 0
                Dim xyt As Single = 0
                Dim avg As Single = 0
                Dim div As Integer = 0
                For k As Single = pX - square To (pX + square) Step 0.5 * square
                    For x As Single = pY - square To (pY + square) Step 0.5 * square
                        ' Samples past the source edges are skipped. An output pixel with no
                        ' sample becomes 1, which is how the side shorter than outSize is padded
                        ' with white.
                        Dim bad As Boolean = False
                        Dim px0 As Single = k
                        Dim py0 As Single = x
                        If py0 > (h - 1) Then
                            bad = True
                        End If
                        If px0 > (w - 1) Then
                            bad = True
                        End If
                        If px0 < 0 Then
                            bad = True
                        End If
                        If py0 < 0 Then
                            bad = True
                        End If
                        If bad = False Then
                            xyt += bmpIn(px0, py0)
                            div += 1
                        End If
                    Next
                Next
                If div = 0 Then
                    flc(i, j) = 1
                Else
                    avg = xyt / div
                    If avg > 1 Then avg = 1
                    If avg < 0 Then avg = 0
                    flc(i, j) = avg
                End If
            Next
        Next
        Return flc
    End Function
    Public Function sigmoid(ByVal dec As Single, ByVal r As Single) As Single
        ' A logistic curve scaled to 0..255: dec 0 gives 127.5, and a larger r makes the step
        ' around 0 steeper.
        Dim ret As Single = 255 / (1 + Math.Exp(-1 * r * dec))
        Return ret
    End Function
    Private Function improveContrast(ByVal bmp As System.Drawing.Bitmap) As System.Drawing.Bitmap
        ' Stretches the contrast of a bitmap by HSL brightness. It finds the darkest and brightest
        ' values, pulls each end in by a quarter of the span, maps that narrower band linearly
        ' onto 0..255 and clamps the rest. For example, brightness from 0.1 to 0.9 gives the band
        ' 0.3 to 0.7, so 0.5 maps to 127.5 and anything below 0.3 maps to 0.
        Dim btmp As New System.Drawing.Bitmap(bmp.Width, bmp.Height)
        Dim minC As Single = 2
        Dim brigC As Single
        Dim step1 As Single
        Dim bright As Single

        Const region As Integer = 10
        Dim avgBright As Object
        Dim al As New ArrayList
        For i = 0 To region - 1
            al.Add(0)
        Next
        step1 = (1 / al.Count)
        Dim total As Long
        Dim total2, avg, mag As Single
        Dim test As Long
        Dim q As Integer
        Dim peak As Long
        Dim peakInd As Integer
        For j = 0 To bmp.Size.Height - 1
            For i = 0 To bmp.Size.Width - 1
                Dim col As Color = bmp.GetPixel(i, j)
                bright = col.GetBrightness
                total2 += bright
                test += 1
                If bright > brigC Then
                    brigC = bright
                End If
                If bright < minC Then
                    minC = bright
                End If
                ' The conversion rounds, so brightness 1 gives bin 10 and is clamped into bin 9.
                q = bright / step1
                If q > 9 Then q = 9
                al(q) += 1
            Next
        Next
        avgBright = (total2 / test)
        For i = 0 To al.Count - 1
            total += al(i)
            If total >= (test / 2) Then
                avg = (i * step1)
                Exit For
            End If
        Next
        For j = 0 To al.Count - 1
            If al(j) > peak Then
                peak = al(j)
                peakInd = j
            End If
        Next
        mag = brigC - minC
        minC = minC + (0.25 * mag)
        brigC = brigC - (0.25 * mag)
        Dim dist As Single
        Dim normBright As Single
        Dim altB As Integer
        For j = 0 To bmp.Size.Height - 1
            For i = 0 To bmp.Size.Width - 1
                Dim col As Color = bmp.GetPixel(i, j)
                bright = col.GetBrightness
                dist = (brigC - minC)
                altB = bright / step1
                normBright = (255 / dist) * (bright - minC)
                If normBright < 0 Then normBright = 0
                If normBright > 255 Then normBright = 255
                btmp.SetPixel(i, j, Color.FromArgb(normBright, normBright, normBright))
            Next
        Next
        Return btmp
    End Function
    Private Function improveContrast(ByVal img(,) As Single, ByVal w As Integer, ByVal h As Integer, ByVal noWhite As Boolean) As Single(,)
        ' Grid version of the contrast stretch, producing values in 0..1 instead of 0..255. With
        ' noWhite true, cells exactly equal to 1 are kept out of the minimum, maximum and
        ' histogram, so white padding does not set the top of the band; they are still mapped, and
        ' they clamp to 1. For example, values from 0.1 to 0.9 give the band 0.3 to 0.7, so 0.5
        ' stays 0.5 and 0.2 becomes 0.
        Dim minC As Single = 2
        Dim brigC As Single
        Dim step1 As Single
        Dim bright As Single
        Const region As Integer = 10
        Dim avgBright As Object
        Dim al As New ArrayList
        Dim btmp(w - 1, h - 1) As Single
        For i = 0 To region - 1
            al.Add(0)
        Next
        step1 = (1 / al.Count)
        Dim total As Long
        Dim total2, avg, mag As Single
        Dim test As Long
        Dim q As Integer
        Dim peak As Long
        Dim peakInd As Integer
        For j = 0 To h - 1
            For i = 0 To w - 1
                bright = img(i, j)
                If bright <> 1 Or Not noWhite Then
                    total2 += bright
                    test += 1
                    If bright > brigC Then
                        brigC = bright
                    End If
                    If bright < minC Then
                        minC = bright
                    End If
                    q = bright / step1
                    If q > 9 Then q = 9
                    al(q) += 1
                End If
            Next
        Next
        avgBright = (total2 / test)
        For i = 0 To al.Count - 1
            total += al(i)
            If total >= (test / 2) Then
                avg = (i * step1)
                Exit For
            End If
        Next
        For j = 0 To al.Count - 1
            If al(j) > peak Then
                peak = al(j)
                peakInd = j
            End If
        Next
        mag = brigC - minC
        minC = minC + (0.25 * mag)
        brigC = brigC - (0.25 * mag)
        Dim dist As Single
        Dim normBright As Single
        Dim altB As Integer
        For j = 0 To h - 1
            For i = 0 To w - 1
                bright = img(i, j)
                dist = (brigC - minC)
                altB = bright / step1
                ' A value equal to the lower bound maps straight to 0. When every counted value is
                ' the same, the band has zero width, and this keeps those cells at 0 instead of
                ' dividing zero by zero.
                If bright = minC Then
                    normBright = 0
                Else
                    normBright = (1 / dist) * (bright - minC)
                End If
                If normBright < 0 Then normBright = 0
                If normBright > 1 Then normBright = 1
                btmp(i, j) = normBright
            Next
        Next
        Return btmp
    End Function

    Public Function sortChars(ByVal listIn As ArrayList) As ArrayList
        ' Orders boxes by left edge. Each round takes the unplaced box with the smallest x1 into
        ' newList and the one with the largest x1 into endList; the result is newList followed by
        ' endList reversed. For example, x1 values of 40, 10 and 25 place 10 and 40 in round one
        ' and 25 in round two, giving 10, 25, 40. The loop stops after a round that finds nothing
        ' unplaced.
        Dim sorted As New ArrayList()
        Dim fittedH As Integer
        Dim sumW As Single
        Dim sortedL As New ArrayList
        'Record which chars have been added
        For i = 0 To listIn.Count - 1
            sortedL.Add(False)
        Next
        Dim chk As Boolean
        Dim newList As New ArrayList
        Dim endList As New ArrayList
        Do
            chk = False
            Dim min As Integer = 10000
            Dim max As Integer = -1
            Dim iMin As Integer = -1
            Dim iMax As Integer = -1
            'Find the next left/right most coordinate
            For i = 0 To listIn.Count - 1
                If Not sortedL(i) Then
                    chk = True
                    Dim c As Coordinates = listIn(i)
                    If c.x1 < min Then
                        min = c.x1
                        iMin = i
                    End If
                    If c.x1 > max Then
                        max = c.x1
                        iMax = i
                    End If
                End If
            Next
            If iMin < listIn.Count And iMin >= 0 Then
                newList.Add(listIn(iMin))
                sortedL(iMin) = True
            End If
            ' When one box is both leftmost and rightmost, it is placed once, in newList. The
            ' comparisons are strict, so among equal x1 values the earliest index is taken for
            ' both ends.
            If iMax >= 0 And iMin <> iMax Then
                endList.Add(listIn(iMax))
                sortedL(iMax) = True
            End If
        Loop While chk = True
        Dim tmp1, tmp2 As Coordinates
        For Each tmp1 In newList
            sorted.Add(tmp1)
            fittedH += tmp1.h
            sumW += tmp1.w
        Next
        For i = endList.Count - 1 To 0 Step -1
            sorted.Add(endList(i))
            tmp2 = endList(i)
            fittedH += tmp2.h
            sumW += tmp2.w

        Next
        ' Sets the avgH and avgW fields to the mean box size of this list as a side effect; decode
        ' and createExpression rely on it.
        avgH = fittedH / sorted.Count
        avgW = sumW / sorted.Count
        Return sorted
    End Function

    Public Function isExponent(ByVal c As Coordinates, ByVal lastc As Coordinates) As Boolean
        ' Returns true when c starts at or right of lastc's right edge and sits raised beside it.
        ' Screen y grows downward, so c's centre must be above lastc's by more than 20% of c's
        ' height, lastc's bottom must be below c's by more than 40% of lastc's height, c's top
        ' must be above lastc's top, and c's bottom must be below lastc's top. For example, lastc
        ' spanning y 100..150 and c spanning y 80..110 passes with 30 > 6 and 40 > 20.
        If c.x1 >= lastc.x2 Then
            If c.y2 > lastc.y1 And (lastc.center_y - c.center_y) > 0.2 * c.h And lastc.y2 - c.y2 > 0.4 * lastc.h Then
                If c.y1 < lastc.y1 Then
                    Return True
                End If
            End If
        End If
        Return False
    End Function

    Public Function mergeExponents(ByVal levels As ArrayList) As Boolean
        ' For each box c, searches the other levels for a box b above and to the right that could
        ' be its superscript. b's centre and top must be higher than c's, b's bottom must be above
        ' c's centre, b must start right of c with a gap under half avgW, and b's bottom must lie
        ' within 0.6 avgH of c's top. Minus and plus signs never take a superscript. The first
        ' match sets c.exponentId to b.id and flags b, and the search for that c stops.
        Dim ret As ArrayList = New ArrayList()
        Dim change(50, 50) As Boolean
        Dim ch As Boolean = False
        For i = 0 To levels.Count - 1
            Dim al1 As ArrayList = New ArrayList()
            Dim lastC As Coordinates = Nothing
            Dim al As ArrayList = levels(i)
            Dim al2 As ArrayList = New ArrayList
            For j = al.Count - 1 To 0 Step -1
                ch = False
                Dim c As Coordinates = al(j)
                For k = 0 To levels.Count - 1
                    If i <> k Then
                        Dim al3 As ArrayList = levels(k)
                        For m = al3.Count - 1 To 0 Step -1
                            Dim b As Coordinates = al3(m)
                            If c.exponentId <> b.id Then
                                If b.center_y < c.center_y Then
                                    If b.y1 < c.y1 Then
                                        If b.y2 < c.center_y Then
                                            If b.y2 < c.y2 Then
                                                If b.x1 > c.x2 Then
                                                    If b.x1 - c.x2 < avgW * 0.5 Then
                                                        If Math.Abs(b.y2 - c.y1) < avgH * 0.6 Then
                                                            ' Example with avgW 30 and avgH 50: c ending at x 50
                                                            ' and spanning y 100..150, and b starting at x 60
                                                            ' and spanning y 70..110, give a gap of 10, under
                                                            ' 15, and a vertical offset of 10, under 30, so b is
                                                            ' linked.
                                                            If c.character <> "-" And c.character <> "+" Then

                                                                c.exponentId = b.id
                                                                b.isExponent = True
                                                                ch = True
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            If ch = True Then Exit For
                        Next
                    End If
                    If ch = True Then Exit For
                Next
            Next
        Next
        ' Keeps each box whose change flag is False and drops levels that end up empty. levels is
        ' passed ByVal, so the assignment below rebinds only the parameter; callers see the effect
        ' through each box's exponentId and isExponent.
        For i = 0 To levels.Count - 1
            Dim al As ArrayList = levels(i)
            Dim al1 As ArrayList = New ArrayList()
            For j = 0 To al.Count - 1
                If change(i, j) = False Then
                    al1.Add(al(j))
                End If
            Next j
            If al1.Count <> 0 Then
                ret.Add(al1)
            End If
        Next
        levels = ret.Clone
        Return ch
    End Function

    Public Function mergeLevels(ByVal levels As ArrayList) As ArrayList
        ' Joins neighbouring boxes of each level into one, walking the level in its stored order.
        ' A box that starts less than avgW right of the current box's right edge is merged in with
        ' c.merge and its character appended; otherwise the current box is closed. For example,
        ' with avgW 20, boxes at x 10..30 and 40..55 merge because 40 − 30 = 10.
        Dim ret As ArrayList = New ArrayList()
        Dim al1 As ArrayList
        Dim al2 As ArrayList
        Dim c As Coordinates
        Dim cN As Coordinates
        For Each al1 In levels
            Dim al3 As ArrayList = New ArrayList
            c = Nothing
            al2 = sortChars(al1)
            For Each cN In al1
                If c IsNot Nothing Then
                    If Math.Abs(cN.x1 - c.x2) < avgW Then
                        c.merge(cN)
                        c.character = c.character & cN.character
                    Else
                        al3.Add(c)
                        c = cN
                    End If
                Else
                    c = cN
                End If
            Next
            al3.Add(c)
            ret.Add(al3)
        Next
        Return ret
    End Function
    Public Function checkCount(ByVal levels As ArrayList) As Integer
        ' Counts the boxes over all levels.
        Dim ret As Integer
        For i = 0 To levels.Count - 1
            Dim al As ArrayList = levels(i)
            For k = 0 To al.Count - 1
                ret += 1
            Next k
        Next
        Return ret
    End Function

    Public Function findLevels(ByVal sortedList As ArrayList) As ArrayList
        ' Puts each box, in the given order, into the first level that already holds a box at
        ' about the same height: centres within 0.2 avgH, bottoms within 0.1 avgH, or an existing
        ' box lying strictly inside the new box's vertical span. Otherwise the box opens a new
        ' level. For example, with avgH 50, centres at 120 and 128 differ by 8, under 10, so they
        ' share a level. A box is compared only with levels made so far, so the result depends on
        ' order.
        Dim levels As New ArrayList
        Dim tot As Single
        For Each c As Coordinates In sortedList
            Dim placed As Boolean = False

            tot += c.w
            For j = 0 To levels.Count - 1
                If placed = False Then
                    Dim level As ArrayList = DirectCast(levels(j), ArrayList)
                    For Each c2 As Coordinates In level
                        If Math.Abs(c2.center_y - c.center_y) <= 0.2 * avgH Or Math.Abs(c.y2 - c2.y2) <= 0.1 * avgH Or ((c2.y1 > c.y1) And (c2.y2 < c.y2)) Then
                            Dim ret As ArrayList = DirectCast(levels(j), ArrayList)
                            ret.Add(c)
                            placed = True
                            Exit For
                        End If
                    Next
                End If
            Next
            If placed = False Then
                Dim al As New ArrayList
                al.Add(c)
                levels.Add(al)
            End If
        Next
        ' Replaces avgW with the mean width of this list, overriding the value sortChars set.
        avgW = tot / sortedList.Count
        Return levels
    End Function

    Public Function findFractions(ByVal levels As ArrayList) As ArrayList
        ' Builds one bounding box per level, widened by the box of each member's superscript,
        ' which is looked up in locatedChars by exponentId. A level's box is flagged as an
        ' exponent when any member is one, and each member's level field is set to its index. The
        ' returned list is indexed like levels.
        Dim rows As New ArrayList
        Dim frac As New ArrayList
        For i = 0 To levels.Count - 1
            Dim tmp2 As New Coordinates
            Dim x1 As Integer = 5000
            Dim x2 As Integer
            Dim y1 As Integer = 5000
            Dim y2 As Integer
            For Each c As Coordinates In levels(i)
                c.level = i
                If c.x1 < x1 Then x1 = c.x1
                If c.x2 > x2 Then x2 = c.x2
                If c.y1 < y1 Then y1 = c.y1
                If c.y2 > y2 Then y2 = c.y2
                If c.exponentId >= 0 Then
                    Dim tmp As Coordinates = locatedChars(c.exponentId)
                    If tmp.x1 < x1 Then x1 = tmp.x1
                    If tmp.x2 > x2 Then x2 = tmp.x2
                    If tmp.y1 < y1 Then y1 = tmp.y1
                    If tmp.y2 > y2 Then y2 = tmp.y2
                End If
                If c.isExponent = True Then
                    tmp2.isExponent = True
                End If
            Next
            tmp2.center_x = (x1 + x2) / 2
            tmp2.center_y = (y1 + y2) / 2
            tmp2.x1 = x1
            tmp2.x2 = x2
            tmp2.y1 = y1
            tmp2.y2 = y2
            frac.Add(tmp2)
        Next
        ' For each "-" in a non-exponent level, a non-exponent level whose box lies strictly
        ' within the bar's horizontal span and ends above the bar's bottom becomes the numerator;
        ' one within the span that does not becomes the denominator. The last such level wins each
        ' role, and both indexes must be above zero for topF and botF to be set.
        For i = 0 To levels.Count - 1
            Dim al As ArrayList = levels(i)
            Dim tmp As Coordinates = frac(i)
            If tmp.isExponent = False Then
                For j = 0 To al.Count - 1
                    Dim x As Coordinates = al(j)
                    If x.character = "-" Then
                        Dim ind1 As Integer = -1
                        Dim ind2 As Integer = -1
                        For k = 0 To levels.Count - 1
                            tmp = frac(k)
                            If tmp.isExponent = False Then
                                Dim c As Coordinates = frac(k)
                                If c.x1 > x.x1 Then
                                    If c.x2 < x.x2 Then
                                        If c.y2 < x.y2 Then
                                            ind1 = k
                                        Else
                                            ind2 = k
                                        End If
                                    End If
                                End If
                            End If
                        Next
                        If ind1 > 0 And ind2 > 0 Then
                            x.topF = ind1
                            x.botF = ind2
                        End If
                    End If
                Next
            End If
        Next
        Return frac
    End Function

    Public Function createExpression() As String
        Dim changed As Boolean
        Dim compWidth As Single = avgH * 0.2
        Dim record As Integer = 0
        Dim changeP As New ArrayList
        Dim changePL As New ArrayList
        Dim sorted As New ArrayList
        ' Sorts the boxes, groups them into rows, links superscripts and finds fractions before
        ' any text is built; each step reads fields the previous one set.
        sorted = sortChars(locatedChars)

        Dim secInd As Integer
        Dim merged As New ArrayList()
        levels = findLevels(sorted)
        Dim minW As Integer = 10000
        Dim realInd As Integer = -1
        mergeExponents(levels)
        Dim levelsF As ArrayList = findFractions(levels)
        Dim final As String = ""
        ' With more than two levels, only fraction bars linked by findFractions are written, each
        ' as "(top)/(bottom)". Otherwise, every non-exponent level's string is appended in level
        ' order.
        If levels.Count > 2 Then
            For i = 0 To levels.Count - 1
                For Each c As Coordinates In levels(i)
                    If c.topF > -1 Then
                        final = final & "(" & buildLevelStr(c.topF) & ")" & "/" & "(" & buildLevelStr(c.botF) & ")"
                    End If
                Next
            Next
        Else
            For i = 0 To levelsF.Count - 1
                Dim c As Coordinates = levelsF(i)
                If c.isExponent = False Then final = final & buildLevelStr(i)
            Next
        End If
        ' Two adjacent minus signs become an equals sign, so "x--3" yields "x=3".
        final = final.Replace("--", "=")
        Return final
    End Function
    Public Function buildLevelStr(ByVal lev As Integer) As String
        ' Appends each box's character in stored order. A box with a superscript gets "^" plus the
        ' superscript's character and those of later boxes in the superscript's level that start
        ' less than half avgW past the superscript's right edge. For example, with avgW 30, "x"
        ' with superscript "2" ending at 80 and a "3" starting at 85 gives "x^23". ret starts as
        ' Nothing, which VB's & treats as an empty string.
        Dim ret As String
        For Each c As Coordinates In levels(lev)
            ret = ret & c.character
            If c.exponentId >= 0 Then
                Dim cC As Coordinates = locatedChars(c.exponentId)
                Dim ex As String = cC.character
                Dim al As ArrayList = levels(cC.level)
                For i = 0 To al.Count - 1
                    Dim c2 As Coordinates = al(i)
                    If c2.id = c.exponentId Then
                        For j = i + 1 To al.Count - 1
                            Dim c3 As Coordinates = al(j)
                            If c3.x1 - cC.x2 < avgW * 0.5 Then
                                ex = ex & c3.character
                            End If
                        Next
                    End If
                Next
                ret = ret & "^" & ex
            End If
        Next
        Return ret
    End Function
    End Class
