' Locates characters on the page grid. getBrightness turns a bitmap into an x-by-y grid of HSL
' brightness, and scanImage walks that grid row by row. Every pixel below 0.9 that lies outside
' all boxes in locatedChars starts a RangeFinder flood fill, whose bounding box is appended to
' locatedChars with the next id. checkInBox reads the boxes found so far, so each component is
' found once and the scan order decides the ids. After the scan, boxes of area 20 or less are
' dropped and the rest are scaled by redux to the full-size grid, from which grabImage later crops
' a box for getUsableChar.
Partial Public Class ImageDecode
    '*********
    '******** Associated scan algorithm - used to identify the locations of select characters on a page **********
    '*********
    Public Class xy
        Public x As Integer
        Public y As Integer
        Public Sub New()

        End Sub
    End Class
    ''' <summary>
    ''' Flood fill over 8-connected pixels darker than the threshold, returning the bounding box of
    ''' the component. Newly reached pixels are queued and expanded in turn, so the stack depth does
    ''' not grow with the size of the component.
    ''' </summary>
    Public Class RangeFinder
        Dim threshHold As Single
        ''' <summary>
        ''' Marks visited pixels; scanImage makes a new RangeFinder for each component, so marks do
        ''' not carry over between searches.
        ''' </summary>
        Dim used(,) As Boolean
        Public Sub New(ByVal w As Integer, ByVal h As Integer, ByVal thresh As Single)
            threshHold = thresh
            ReDim used(w - 1, h - 1)
        End Sub
        ''' <summary>
        ''' The start pixel is marked and counted without a threshold test. The list acts as a
        ''' first-in first-out queue: k reads from the front while new pixels are added at the end,
        ''' and the bounds grow as each pixel is taken out. For example, start (5, 5) with only (6,
        ''' 6) dark nearby gives x and y from 5 to 6.
        ''' </summary>
        Public Function findPoints(ByVal img(,) As Single, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer) As Coordinates
            Dim ret As Coordinates
            Dim min_x = x
            Dim max_x = x
            Dim min_y = y
            Dim max_y = y
            Dim lst As New ArrayList
            Dim start As New xy
            start.x = x
            start.y = y
            used(x, y) = True
            lst.Add(start)
            Dim k As Integer = 0
            While k < lst.Count
                Dim z As xy = CType(lst(k), xy)
                k += 1
                If z.x < min_x Then min_x = z.x
                If z.x > max_x Then max_x = z.x
                If z.y < min_y Then min_y = z.y
                If z.y > max_y Then max_y = z.y
                For i = z.x - 1 To z.x + 1
                    For j = z.y - 1 To z.y + 1
                        ' Neighbours off the grid are skipped, so w and h must match both the grid
                        ' and the used array.
                        If i >= 0 And j >= 0 And i < w And j < h Then
                            'queue surrounding pts
                            If used(i, j) = False Then
                                If img(i, j) < threshHold Then
                                    Dim c As New xy
                                    c.x = i
                                    c.y = j
                                    ' Marking before queuing stops neighbors from reaching the same
                                    ' pixel again.
                                    used(i, j) = True
                                    lst.Add(c)
                                End If
                            End If
                        End If
                    Next
                Next
            End While
            ret = New Coordinates
            ret.x1 = min_x
            ret.x2 = max_x
            ret.y1 = min_y
            ret.y2 = max_y
            Return (ret)
        End Function
    End Class
    Public Class ProbLevel
        Public isExponent As Boolean
        Public isDivision As Boolean
        Public Sub New()

        End Sub
    End Class
    Private Function checkInBox(ByVal x As Integer, ByVal y As Integer) As Boolean
        ' An inclusive rectangle test against every box found so far, so a separate dark shape
        ' lying inside an earlier box's rectangle is never scanned as its own character.
        For Each b As Coordinates In locatedChars
            If (x >= b.x1 And x <= b.x2) Then
                If (y >= b.y1 And y <= b.y2) Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function
    Private Function getBrightness(ByVal bmp As Bitmap) As Single(,)
        ' Color.GetBrightness returns HSL lightness in 0..1, so white is 1 and black is 0; the
        ' grid is indexed (x, y).
        Dim ret(bmp.Width - 1, bmp.Height - 1) As Single
        For j = 0 To bmp.Size.Height - 1
            Dim al As New ArrayList
            For i = 0 To bmp.Size.Width - 1
                ret(i, j) = bmp.GetPixel(i, j).GetBrightness
            Next
        Next
        Return ret
    End Function
    Private Function scanImage(ByVal img(,) As Single, ByVal w As Integer, ByVal h As Integer, ByVal redux As Integer) As Bitmap

        Dim mxx As Integer = 500
        Dim mxy As Integer = 500
        Dim lx As Integer = 0
        Dim ly As Integer = 0
        Dim found As Boolean = False
        Dim count As Integer
        Dim bestW As Integer
        Dim bestH As Integer
        Dim newBitmap As New Bitmap(w, h)

        Dim al As ArrayList = New ArrayList

        ' Cells darker than this count as ink for both the scan and the flood fill.
        Dim threshHold As Single = 0.9
        ' A grayscale copy of the grid that receives box outlines for the debug image; values must
        ' lie in 0..1 for FromArgb.
        For jj = 0 To h - 1
            For ii = 0 To w - 1
                Dim c As Integer = 255 * img(ii, jj)
                newBitmap.SetPixel(ii, jj, Color.FromArgb(c, c, c))
            Next
        Next

        Dim tW As Integer
        Dim tH As Integer
        Dim brightness As Single
        Dim found2, prevHit, curr As Boolean
        Dim ij As Integer

        tH = h
        tW = w
        ij = 0
        Dim totW, totH As Single
        For j = 0 To tH - 1
            found2 = False
            For i = 0 To tW - 1
                brightness = 0
                Dim tW1 As Integer = 2
                Dim tH1 As Integer = 2
                '******* Test for whether the pts have been added to a cstruct already **
                If i < 0 Then
                    i = 0
                End If
                If j < 0 Then j = 0
                ' A new component starts only at an ink pixel not already covered by a box, which
                ' keeps the same character from being flood-filled again when the scan passes its
                ' lower rows.
                If (img(i, j) < threshHold) And checkInBox(i, j) = False Then
                    '******* find bounds of character ********************************
                    Dim rF As New RangeFinder(tW, tH, threshHold)
                    Dim cTmp As Coordinates = rF.findPoints(img, i, j, tW, tH)
                    Dim tmpx1 As Integer = cTmp.x1
                    Dim tmpx2 As Integer = cTmp.x2
                    Dim tmpy1 As Integer = cTmp.y1
                    Dim tmpy2 As Integer = cTmp.y2
                    Dim x1 As Integer = 5000
                    Dim x2 As Integer = 0
                    Dim y1 As Integer = 5000
                    Dim y2 As Integer = 0
                    ' The test reads the start pixel, which is already known to be ink, so these
                    ' bounds come out equal to the flood-fill box.
                    For ikp = tmpx1 To tmpx2
                        For ikl = tmpy1 To tmpy2
                            If ((img(i, j) < threshHold)) Then
                                If ikp < x1 Then
                                    x1 = ikp
                                End If
                                If ikp > x2 Then
                                    x2 = ikp
                                End If
                                If ikl < y1 Then
                                    y1 = ikl
                                End If
                                If ikl > y2 Then
                                    y2 = ikl
                                End If
                            End If
                        Next
                    Next
                    If x1 < 0 Then
                        x1 = 0
                    End If
                    If x2 >= tW Then x2 = tW - 1
                    If y1 < 0 Then y1 = 0
                    If y2 >= tH Then y2 = tH - 1
                    If ((x2 - x1) >= 0) And (y2 - y1) >= 0 Then

                        Dim newC As Coordinates = New Coordinates
                        newC.x1 = x1
                        newC.x2 = x2
                        newC.y1 = y1
                        newC.y2 = y2
                        newC.center_x = (x2 + x1) / 2
                        newC.center_y = (y2 + y1) / 2
                        ' Ids run from 0 in discovery order, matching positions in locatedChars at
                        ' this point.
                        newC.id = ij
                        ij += 1
                        locatedChars.Add(newC)
                    End If
                    ' Draws green side edges and blue top and bottom edges on the debug image.
                    For j1 = Math.Max(y1 - 1, 0) To Math.Min(y2 + 1, h - 1)
                        newBitmap.SetPixel(x1, j1, Color.FromArgb(0, 255, 0))
                        newBitmap.SetPixel(x2, j1, Color.FromArgb(0, 255, 0))
                    Next
                    For i1 = Math.Max(x1 - 1, 0) To Math.Min(x2 + 1, w - 1)
                        newBitmap.SetPixel(i1, y1, Color.FromArgb(0, 0, 255))
                        newBitmap.SetPixel(i1, y2, Color.FromArgb(0, 0, 255))
                    Next
                    i = x1 - 2
                    ' Exit For leaves the column loop. Next then advances j to one row above the
                    ' new box, which the check at the top of the loop clamps to 0, and the column
                    ' loop restarts from 0, so the rest of those rows is still scanned.
                    j = y1 - 2
                    Exit For
                End If
            Next
        Next
        Dim avgX1 As Integer = 0
        Dim avgY1 As Integer = 0
        Dim totA As Single = 0
        For Each c As Coordinates In locatedChars
            avgX1 += c.w
            avgY1 += c.h
            totA += (c.w * c.h)
        Next
        Dim scanAvgW As Single = avgX1 / locatedChars.Count
        Dim scanAvgH As Single = avgY1 / locatedChars.Count
        Dim avgA As Single = totA / locatedChars.Count
        ' ArrayList.Clone copies only references, so the filter below rescales the same box
        ' objects it keeps.
        Dim locatedChars2 As ArrayList = locatedChars.Clone
        locatedChars = New ArrayList
        For Each c As Coordinates In locatedChars2
            ' Boxes of area 20 or less are dropped. The kept ones are multiplied by redux, so with
            ' redux 3 an x1 of 10 becomes 30 in the full-size grid.
            If c.w * c.h > 20 Then
                c.x1 = c.x1 * redux
                c.x2 = c.x2 * redux
                c.y1 = c.y1 * redux
                c.y2 = c.y2 * redux
                c.center_x = c.center_x * redux
                c.center_y = c.center_y * redux
                locatedChars.Add(c)
            End If
        Next
        ' A GDI+ failure while saving the debug image is swallowed, so the scan still returns its
        ' bitmap.
        Try
            newBitmap.Save("C:\Users\demo\Desktop\Galmevex\Testing\test_scan.bmp")
        Catch ex As System.Runtime.InteropServices.ExternalException
        End Try
        Return newBitmap
    End Function

    Public Function findChar(ByVal startx As Integer, ByVal starty As Integer) As Coordinates
        Dim ret As New Coordinates
        Return ret
    End Function
    Public Function grabImage(ByVal img(,) As Single, ByVal cxy As Coordinates) As Single(,)
        ' Copies a w by h block starting one pixel right of and below the box's x1 and y1, so x1 =
        ' 10 starts at column 11. A box with zero width or height returns an empty array at once.
        Dim charImg(cxy.w - 1, cxy.h - 1) As Single
        If cxy.w = 0 Or cxy.h = 0 Then
            Return charImg
        End If
        For i = 0 To cxy.w - 1
            For j = 0 To cxy.h - 1
                charImg(i, j) = img(i + cxy.x1 + 1, j + cxy.y1 + 1)
            Next
        Next
        Return charImg
    End Function
End Class
