' Lays out and draws tag-marked text on a Graphics surface, moving a pen position held in X and Y
' and tracking how far the output reaches vertically. Each fPrint overload chooses a surface and
' calls startFprint, which resets the per-call flags and brush and then either draws the raw
' string or passes it to fControl. The private f* routines handle fractions, roots, exponents,
' colored runs, pointer marks, line skips and crossed-out text, and recurse into fControl for
' their inner text. Many of them first run fControl with printIt False to measure and then with
' True to draw. They share X, Y, Font, whichBrush and the topY/bottomY/SaveRoot* extents, so each
' routine saves and restores whatever it changes.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Drawing
Imports System.Drawing.Text

Imports FlatComboBox
Partial Public Class clsFprint

    ''' <summary>
    ''' isChemistry changes how fExponent treats a lone + or - superscript.
    ''' </summary>
    Public isChemistry, allowSpaces As Boolean

    ''' <summary>
    ''' X is the live horizontal pen position that every layout routine advances. MaxX is cleared at
    ''' the start of each print.
    ''' </summary>
    Public X, MaxX As Single
    Public Y As Single

    ''' <summary>
    ''' Set by fPointer to the pen position whenever a pointer string contains no Q.
    ''' </summary>
    Public PencilX As Single
    Public PencilY As Single

    Public ForeColor As Color
    Public CTagColor As Color
    Public Font As Font
    Public IsFormatted As Boolean
    ''' <summary>
    ''' Only the width is read here: checkHorizontalFit uses it as the right-hand limit.
    ''' </summary>
    Public ObjectDimensions As Point

    Public HyperLinkLocation As Object
    Public ComboBoxLocation As New ArrayList

    Public AllowedKeyString, AllowedPhrases As String
    Public AllowedBegin As String

    Public Explanation As String

    ''' <summary>
    ''' startFprint returns these two values as its result point.
    ''' </summary>
    Private currentY, currentX As Single
    ''' <summary>
    ''' The lowest bottom edge found while measuring a root's radicand. fRoot clears it to 0 before
    ''' measuring, and fFraction raises it.
    ''' </summary>
    Private SaveRootBottomY As Single
    ''' <summary>
    ''' The bottom edge of the output printed so far. A nonzero value makes the next autoSpace print
    ''' start a new line, and spaceLine measures the new line down from here.
    ''' </summary>
    Public saveBottomY As Single

    Public CheckLinks As Boolean = True

    ''' <summary>
    ''' The bottom edge of the most recent fraction stack. fRoot falls back on it when no fraction
    ''' raised SaveRootBottomY.
    ''' </summary>
    Private bottomY As Single
    ''' <summary>
    ''' The topmost Y reached while measuring a root. fFraction can lower it, and fRoot draws the
    ''' overbar at this height.
    ''' </summary>
    Private SaveRootTopY As Single

    Private topY As Single

    ''' <summary>
    ''' The surface for the current call. Each fPrint overload and checkHorizontalFit replace it,
    ''' and the bitmap overloads dispose it when they finish.
    ''' </summary>
    Private gr As Drawing.Graphics
    ''' <summary>
    ''' Created from ForeColor on every print. fColor swaps it out while a colored run is drawn.
    ''' </summary>
    Private whichBrush As SolidBrush

    ''' <summary>
    ''' The left margin for new lines. It is captured from X on the first print where it is still 0,
    ''' then kept. For example, a first print at X=15 fixes it at 15, and spaceLine returns there.
    ''' </summary>
    Private startX As Single
    Private MatrixTab As Integer = 0

    ''' <summary>
    ''' These nesting flags are cleared at the start of every print.
    ''' </summary>
    Public InMatrix As Boolean = False
    Public InLimit As Boolean = False
    Public InSummation As Boolean = False
    Public InShape As Boolean = False
    Public InBracket As Boolean = False

    Public FixedWidth As Boolean = False
    Public FixedWidthSize As Integer = 20
    Private AllTagStr As String = "FERCPNXUBSHOWDTYMZLAGJVQ"
    Private TagStr As String = "FRCEISMZLAGJW"

    Private AllObjects As New ArrayList

    Private LowestY As Integer

    Private DrawingInfo As DrawData

    Private ListBox1 As ListBox
    Private ListBox2 As ListBox
    Private ListBox3 As ListBox
    Private ListBox5 As ListBox
    Private ListBox6 As ListBox
    Private ListBox7 As ListBox
    Private ListBox8 As ListBox
    Private ListBox9 As ListBox
    Private ListBox10 As ListBox
    Private ListBox11 As ListBox
    Private ListBox12 As ListBox
    Private ListBox13 As ListBox
    Private ListBox14 As ListBox
    Private ListBox15 As ListBox
    Private GivenCommaList As ListBox
    Private ProveCommaList As ListBox

    ''' <summary>
    ''' Sets a 2000x2000 layout area, black text, red for color tags and a 12-point font. The
    ''' geometry helpers are allocated only in geometry mode and otherwise stay Nothing.
    ''' </summary>
    Public Sub New()

        X = 0
        Y = 0

        ObjectDimensions.X = 2000 : ObjectDimensions.Y = 2000

        ForeColor = Color.Black
        CTagColor = Color.Red

        ' returnVertical disposes this default font before it substitutes its own.
        Font = New Font("GalmevexFont", 12)

        IsFormatted = True

        If ProductInfo.isGeometry = True Then


            DrawingInfo = New DrawData


            ListBox1 = New ListBox
            ListBox2 = New ListBox
            ListBox3 = New ListBox
            ListBox5 = New ListBox
            ListBox6 = New ListBox
            ListBox7 = New ListBox
            ListBox8 = New ListBox
            ListBox9 = New ListBox
            ListBox10 = New ListBox
            ListBox11 = New ListBox
            ListBox12 = New ListBox
            ListBox13 = New ListBox
            ListBox14 = New ListBox
            ListBox15 = New ListBox
            GivenCommaList = New ListBox
            ProveCommaList = New ListBox

        End If

    End Sub

    ''' <summary>
    ''' Draws straight onto a Graphics owned by the caller. The Graphics is neither disposed nor
    ''' restored here.
    ''' </summary>
    Public Function fPrint(ByVal getString As String, ByVal getGraphics As Graphics, Optional ByVal autoSpace As Boolean = True) As Point
        gr = getGraphics
        Return startFprint(getString, autoSpace)
    End Function

    ''' <summary>
    ''' getObj is late-bound and must expose ClientSize and BackgroundImage. The text is drawn into
    ''' a new bitmap the size of the client area, and that bitmap then becomes the background.
    ''' </summary>
    Public Function fPrint(ByVal getString As String, ByVal getObj As Object, Optional ByVal autoSpace As Boolean = True) As Point

        Dim pictWidth As Integer
        Dim pictHeight As Integer

        pictWidth = getObj.ClientSize.Width
        pictHeight = getObj.ClientSize.Height

        Dim bm As New Drawing.Bitmap(pictWidth, pictHeight, Imaging.PixelFormat.Format32bppArgb)

        ' Get the associated Graphics object.
        gr = Drawing.Graphics.FromImage(bm)
        ' The existing background is copied first, so text from earlier prints stays visible
        ' beneath the new text.
        gr.DrawImage(getObj.BackgroundImage, 0, 0, pictWidth, pictHeight)


        With getObj

            Dim returnPoint As Point = startFprint(getString, autoSpace)
            ' The Graphics is released before the bitmap is handed back as the new background
            ' image.
            gr.Dispose()

            getObj.BackGroundImage = bm

            Return returnPoint

        End With

    End Function

    ''' <summary>
    ''' Same as the late-bound overload, except that the caller supplies the bitmap. The old
    ''' background is stretched to that bitmap's size.
    ''' </summary>
    Public Function fPrint(ByVal getString As String, ByVal getObj As Object, _
                          ByVal getBitmap As Drawing.Bitmap, Optional ByVal autoSpace As Boolean = True) As Point
        gr = Drawing.Graphics.FromImage(getBitmap)
        gr.DrawImage(getObj.BackgroundImage, 0, 0, getBitmap.Width, getBitmap.Height)

        Dim returnPoint As Point = startFprint(getString, autoSpace)
        gr.Dispose()
        getObj.BackGroundImage = getBitmap
        Return returnPoint
    End Function

    ''' <summary>
    ''' Clears Explanation, the nesting flags and MaxX so that no state from a previous string
    ''' carries over, then builds a fresh brush from ForeColor.
    ''' </summary>
    Private Function startFprint(ByVal getString As String, ByVal autoSpace As Boolean) As Point


        Dim oPoint As System.Drawing.Point

        Explanation = ""

        InMatrix = False
        InLimit = False
        InSummation = False
        InShape = False
        InBracket = False

        MaxX = 0


        whichBrush = New SolidBrush(ForeColor)

        If startX = 0 Then
            startX = X

        End If

        ' The unformatted path does no tag parsing and draws the whole string with one DrawString
        ' call. It records the starting point as both the result and saveBottomY.
        If IsFormatted = False Then
            gr.DrawString(getString, Font, whichBrush, X, Y)
            currentY = Y
            currentX = X
            saveBottomY = Y
        Else
            ' Any exception thrown during layout is caught and ignored. Whatever was already drawn
            ' stays, and the method still returns currentX/currentY.
            Try
                ' The first print leaves saveBottomY at 0, so it starts exactly at Y. Later prints
                ' first drop below the previous output.
                If autoSpace = True And saveBottomY <> 0 Then
                    spaceLine(getString)
                End If
                ' saveBottomY is reset to the top of the new line so that nested constructs can
                ' push it down with Math.Max.
                saveBottomY = Y
                fControl(getString, True, False)

            Catch ex As Exception
            End Try
        End If

        oPoint.X = currentX
        oPoint.Y = currentY

        Return oPoint

    End Function

    ''' <summary>
    ''' Measures height only. A throwaway instance prints into a 1x1 bitmap, so the drawing itself
    ''' is irrelevant, and link checking is switched off on that instance. The caller keeps
    ''' ownership of getFont.
    ''' </summary>
    Public Function returnVertical(ByVal getString As String, ByVal getFont As Font) As Single

        Dim bm As New Drawing.Bitmap(1, 1, Imaging.PixelFormat.Format32bppArgb)

        Dim testObject As New clsFprint

        testObject.Font.Dispose()
        testObject.Font = getFont

        testObject.CheckLinks = False

        'dont change anything, just want to find bottomY

        Using testGraphics As Drawing.Graphics = Drawing.Graphics.FromImage(bm)
            ' The test instance starts with saveBottomY at 0, so autoSpace does nothing and the
            ' layout begins at Y=0.
            testObject.fPrint(" <N>" & getString & "<n>", testGraphics)
        End Using
        testObject.whichBrush.Dispose()
        bm.Dispose()

        ' The result is the measured bottom plus three font sizes. For example, a bottom of 40
        ' with a 12-point font gives 40 + 36 = 76.
        Return testObject.saveBottomY + getFont.Size * 3

    End Function

    ''' <summary>
    ''' Runs a measuring pass with printIt False and treats the X of fControl's result as the
    ''' string's width. Afterwards it restores the pen and extent fields, so only gr stays changed.
    ''' </summary>
    Public Function checkHorizontalFit(ByVal getString As String, ByVal getGraphics As Graphics, ByVal getMargin As Integer) As Boolean

        gr = getGraphics

        Dim storeX As Single = X
        Dim storeY As Single = Y
        Dim storeBottomY As Single = bottomY
        Dim storeTopY As Single = topY
        Dim storeSaveBottomY As Single = saveBottomY
        Dim storeSaveRootTopY As Single = SaveRootTopY
        Dim storeSaveRootBottomY As Single = SaveRootBottomY

        Dim returnBool As Boolean = True


        ' Example: X=100, width 300 and margin 20 give 420. That is within the default 2000, so
        ' the result is True.
        If X + fControl(getString, False, False).X + getMargin > ObjectDimensions.X Then
            returnBool = False
        End If

        X = storeX
        Y = storeY
        bottomY = storeBottomY
        topY = storeTopY
        saveBottomY = storeSaveBottomY
        SaveRootTopY = storeSaveRootTopY
        SaveRootBottomY = storeSaveRootBottomY


        Return returnBool

    End Function

    ''' <summary>
    ''' Counts how many parts would be stacked vertically, starting at 1 and adding one for each
    ''' dividing slash. Without &lt;F&gt;, every slash counts, so "1/2/3" gives 3. With &lt;F&gt;,
    ''' slashes inside &lt;E&gt;..&lt;e&gt; are skipped, and within one &lt;F&gt;..&lt;f&gt; group
    ''' only the first slash counts. For example, "&lt;F&gt;a/b/c&lt;f&gt;" gives 2.
    ''' </summary>
    Private Function GetFractionLevels(ByVal getString As String) As Integer

        Dim returnLevel As Integer = 1
        Dim n As Integer

        Dim fractionLevel As Integer = 0
        Dim cFractionLevel As Integer
        Dim lastCFractionLevel As Integer

        If InStr(getString, "<F>") <> 0 Then

            For n = 0 To getString.Length - 1

                ' A character counts as a tag letter only when < and > sit directly on each side
                ' of it. The bounds checks stop the look-behind and look-ahead from leaving the
                ' string.
                Dim isTag As Boolean = n > 0 AndAlso n < getString.Length - 1 AndAlso getString.Substring(n - 1, 1) = "<" AndAlso getString.Substring(n + 1, 1) = ">"

                If isTag And getString.Substring(n, 1) = "F" Then
                    cFractionLevel = cFractionLevel + 1
                ElseIf isTag And getString.Substring(n, 1) = "E" Then
                    fractionLevel = fractionLevel + 1
                ElseIf isTag And getString.Substring(n, 1) = "e" Then
                    fractionLevel = fractionLevel - 1
                ElseIf getString.Substring(n, 1) = "/" And fractionLevel <= 0 Then

                    If cFractionLevel > 0 Then

                        ' A slash at the same group depth as the previous counted slash adds no
                        ' new level.
                        If lastCFractionLevel = cFractionLevel Then
                        Else
                            returnLevel = returnLevel + 1
                            lastCFractionLevel = cFractionLevel
                        End If

                    Else
                        ' A top-level slash resets the remembered depth, so the next group's first
                        ' slash counts again.
                        lastCFractionLevel = 0
                        returnLevel = returnLevel + 1

                    End If

                ElseIf isTag And getString.Substring(n, 1) = "f" Then
                    cFractionLevel = cFractionLevel - 1
                End If

            Next

        ElseIf InStr(getString, "/") <> 0 Then

            For n = 0 To getString.Length - 1

                If getString.Substring(n, 1) = "/" Then
                    returnLevel = returnLevel + 1
                End If

            Next

        End If

        Return returnLevel

    End Function


    ''' <summary>
    ''' Splits the string on its top-level slashes and stacks the parts. Each part is centered over
    ''' the widest one, and a bar is drawn between neighboring parts. Afterwards the pen sits just
    ''' after the stack on the original line.
    ''' </summary>
    Private Sub fFraction(ByVal getString As String, ByVal printIt As Boolean)

        Dim originalX, originalY As Single


        Dim getString2 As String = getString

        Dim divisionX1ary As New ArrayList
        Dim divisionX2ary As New ArrayList

        Dim n, cFractionLevel, lastCFractionLevel As Integer
        Dim StrWithCFractionLevel As String

        Dim levels, usePrintWidth As Integer
        Dim useScale As Single
        Dim GobbledeGook As Boolean


        lastCFractionLevel = 0
        cFractionLevel = 0

        ' Slashes inside <F>..<f> groups must not act as split points. Each one becomes "<TEMP>/",
        ' the Replace reduces that to "<TEMP>", and the marker is turned back into "/" after the
        ' split. For example, "<F>a/b<f>/c" splits into "<F>a/b<f>" and "c".
        If InStr(getString, "<F>") <> 0 Then

            For n = 0 To getString.Length - 1

                If n > 0 And n < getString.Length - 1 Then
                    If getString.Substring(n - 1, 1) = "<" And getString.Substring(n + 1, 1) = ">" Then
                        If getString.Substring(n, 1) = "F" Then
                            cFractionLevel = cFractionLevel + 1
                        ElseIf getString.Substring(n, 1) = "f" Then
                            cFractionLevel = cFractionLevel - 1
                        End If
                    End If
                End If

                If getString.Substring(n, 1) = "/" Then

                    If cFractionLevel > 0 Then
                        StrWithCFractionLevel = StrWithCFractionLevel & "<TEMP>"
                        If lastCFractionLevel = cFractionLevel Then
                        Else
                            lastCFractionLevel = cFractionLevel

                        End If
                    Else
                        lastCFractionLevel = 0
                    End If

                End If

                StrWithCFractionLevel = StrWithCFractionLevel & getString.Substring(n, 1)

            Next

            getString = StrWithCFractionLevel.Replace("<TEMP>/", "<TEMP>")

        End If


        originalY = Y
        originalX = X

        Dim stringAry() As String = getString.Split("/")

        For n = 0 To stringAry.Length - 1
            ' An empty part such as the denominator of "a/" becomes a space, so it still has a
            ' measurable height and keeps its place in the stack.
            If stringAry(n) = "" Then stringAry(n) = " "
            stringAry(n) = stringAry(n).Replace("<TEMP>", "/")
        Next

        ' Raises the stack by half a line for each extra level so that it centers on the baseline.
        ' For example, two parts with a line height of 20 move Y up by 10.
        Y = Y - gr.MeasureString(stringAry(0), Font).Height * (GetFractionLevels(getString2) - 1) * 0.5

        ' When the first part contains "<A>" followed by "sum", the stack is raised a further 0.4
        ' of an "o" height, and matching extra space is added around each part below.
        If stringAry(0).IndexOf("<A>" & "sum") > -1 Then
            Y = Y - gr.MeasureString("o", Font).Height * 0.4
        End If

        topY = Math.Min(topY, Y)

        ' Each part is measured twice without printing. divisionX1ary keeps the widths in part
        ' order, while divisionX2ary is sorted so that its last entry is the widest.
        For n = 0 To stringAry.Length - 1

            divisionX1ary.Add(fControl(stringAry(n), False, False).X)
            divisionX2ary.Add(fControl(stringAry(n), False, False).X)

        Next

        divisionX2ary.Sort()

        ' Centers the first part. For example, widths of 30 and 50 start the numerator at
        ' originalX+10, and the bar spans to originalX+50.
        X = originalX + (divisionX2ary(divisionX2ary.Count - 1) - divisionX1ary(0)) / 2


        For n = 0 To stringAry.Length - 1

            ' Each part moves down by half its own extra levels both before and after it is drawn,
            ' which leaves room for fractions nested inside it.
            levels = GetFractionLevels(stringAry(n))
            Y = Y + gr.MeasureString(stringAry(n), Font).Height * (levels - 1) * 0.5

            If stringAry(0).IndexOf("<A>" & "sum") > -1 Then
                Y = Y + gr.MeasureString("o", Font).Height * 0.4
            End If


            fControl(stringAry(n), printIt, False)

            Y = Y + gr.MeasureString(stringAry(n), Font).Height * (levels - 1) * 0.5

            If stringAry(0).IndexOf("<A>" & "sum") > -1 Then
                Y = Y + gr.MeasureString("o", Font).Height * 0.4
            End If

            ' A bar follows every part except the last.
            If n < stringAry.Length - 1 Then

                If printIt = True Then

                    'dont overextend fonts that dont print thick already
                    If Font.Name = "GalmevexFont" Then
                        ' GalmevexFont gets a 2-wide antialiased bar at 0.8 of the line height.
                        ' Other fonts get a 1-wide bar at 0.9.
                        useScale = 0.8
                        usePrintWidth = 2
                        gr.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                    Else
                        useScale = 0.9
                        usePrintWidth = 1
                        gr.SmoothingMode = Drawing2D.SmoothingMode.None
                    End If

                    ' When the part above or below the bar is itself a fraction, the bar reaches
                    ' slightly past both sides (0.1 and 0.35 of an underscore width). Otherwise it
                    ' starts 0.2 of an underscore width in from the left.
                    GobbledeGook = False

                    If GetFractionLevels(stringAry(n + 1)) > 1 Then
                        GobbledeGook = True
                    End If

                    If GetFractionLevels(stringAry(n)) > 1 Then
                        GobbledeGook = True
                    End If

                    Using barPen As New Pen(whichBrush, usePrintWidth)
                        If GobbledeGook = True Then
                            gr.DrawLine(barPen, CSng(originalX - (gr.MeasureString("_", Font).Width * 0.1)), Y + (CSng(gr.MeasureString(stringAry(n), Font).Height) * useScale), CSng(originalX + divisionX2ary(divisionX2ary.Count - 1) + (gr.MeasureString("_", Font).Width * 0.35)), Y + (CSng(gr.MeasureString(stringAry(n), Font).Height) * useScale))

                        Else
                            gr.DrawLine(barPen, CSng(originalX + gr.MeasureString("_", Font).Width * 0.2), Y + (CSng(gr.MeasureString(stringAry(n), Font).Height) * useScale), CSng(originalX + divisionX2ary(divisionX2ary.Count - 1)), Y + (CSng(gr.MeasureString(stringAry(n), Font).Height) * useScale))

                        End If
                    End Using

                    gr.SmoothingMode = Drawing2D.SmoothingMode.None

                End If

                ' Moves down a full part height and records it in bottomY, then centers the next
                ' part using its own width.
                Y = Y + gr.MeasureString(stringAry(n), Font).Height
                bottomY = Y
                X = originalX + ((divisionX2ary(divisionX2ary.Count - 1) - divisionX1ary(n + 1)) / 2)

            End If
        Next

        ' Continues the text after the widest part, back on the baseline.
        X = originalX + divisionX2ary(divisionX2ary.Count - 1)
        Y = originalY

        ' The stack's extent is merged in with Max/Min so that the enclosing line and any root see
        ' its full height.
        saveBottomY = Math.Max(saveBottomY, bottomY)
        SaveRootBottomY = Math.Max(SaveRootBottomY, bottomY)

        SaveRootTopY = Math.Min(SaveRootTopY, topY)

    End Sub


    ''' <summary>
    ''' Draws a radical sign around the text. An optional leading "&lt;I&gt;index&lt;i&gt;" is drawn
    ''' small in front of the sign. For example, "&lt;I&gt;3&lt;i&gt;x" takes "3" as the index and
    ''' leaves "x" as the radicand.
    ''' </summary>
    Private Sub fRoot(ByVal getString As String, ByVal printIt As Boolean)

        Dim storeTopY As Single


        Dim instrPoint As Single

        Dim currentIndex As Integer
        Dim whatsInBrakets As String = ""


        currentIndex = 3

        If getString.IndexOf("<") = 0 And getString.IndexOf("I") = 1 And getString.IndexOf(">") = 2 Then

            Do Until currentIndex >= getString.Length - 3

                whatsInBrakets = whatsInBrakets & getString.Substring(currentIndex, 1)
                currentIndex = currentIndex + 1

                If getString.Substring(currentIndex, 1) = "<" And getString.Substring(currentIndex + 1, 1) = "i" And getString.Substring(currentIndex + 2, 1) = ">" Then
                    getString = getString.Substring(currentIndex + 3)
                    Exit Do
                End If

            Loop

        End If

        instrPoint = X
        Dim originalY As Single = Y

        ' Before the measuring pass, the root extents are reset to the current line so that the
        ' pass records only this radicand's top and bottom.
        If printIt = True Then
            topY = Y
            SaveRootBottomY = 0
            SaveRootTopY = Y
        End If

        fControl(getString, False, False)

        ' If nothing inside the radicand raised SaveRootBottomY, bottomY is used instead.
        If printIt = True And SaveRootBottomY = 0 Then
            SaveRootBottomY = bottomY
        End If


        X = instrPoint
        Y = originalY

        If printIt = True Then

            Dim tempFont, regFont As Font

            ' The index is drawn at 0.65 of the font size, raised by 0.1 of a dash width. The
            ' Finally restores Font and disposes the small font even when layout throws.
            If whatsInBrakets.Length > 0 Then

                tempFont = New Font(Font.Name, Font.Size * 0.65)

                regFont = Font
                originalY = Y

                Y = Y - (gr.MeasureString("-", Font).Width * 0.1)

                Font = tempFont
                Try
                    fControl(whatsInBrakets, printIt, False)
                Finally
                    Font = regFont
                    tempFont.Dispose()
                End Try



                Y = originalY
                Font = regFont

                ' Pulls the pen back half a dash width so the sign tucks under the index.
                X = X - (gr.MeasureString("-", Font).Width * 0.5)

            End If

        End If

        If Font.Name = "GalmevexFont" Then
            X = X + (gr.MeasureString("_", Font).Width * 0.5)
        Else
            X = X + (gr.MeasureString("_", Font).Width * 0.35)
        End If


        ' lineX1 is the lower-left end of the sign's long stroke and lineX2 is its top, 0.3 of an
        ' underscore width to the right. The radicand starts 0.2 of an underscore width past
        ' lineX1.
        Dim lineX2 As Single = X + (gr.MeasureString("_", Font).Width * 0.3)

        Dim lineX1 As Single = X

        storeTopY = SaveRootTopY

        X = X + (gr.MeasureString("_", Font).Width * 0.2)
        ' After this call X sits at the end of the radicand, which is where the overbar ends.
        fControl(getString, printIt, False)

        If printIt = True Then

            Dim pen1 As Pen
            Dim useScale As Single

            If Font.Name = "GalmevexFont" Then

                pen1 = New Pen(whichBrush, 2)

                ' With GalmevexFont the overbar is 2 pixels wide and raised 0.08 of a "~" height,
                ' and the stroke ends at 0.65 of the line height. Other fonts use 1 pixel, a 0.02
                ' drop and 0.8.
                storeTopY = storeTopY - (CSng(gr.MeasureString("~", Font).Height) * 0.08)

                useScale = 0.65

                gr.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

            Else

                pen1 = New Pen(whichBrush, 1)

                storeTopY = storeTopY + (CSng(gr.MeasureString("~", Font).Height) * 0.02)

                useScale = 0.8

                gr.SmoothingMode = Drawing2D.SmoothingMode.None

            End If

            gr.DrawLine(pen1, lineX2, storeTopY, X, storeTopY)

            gr.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

            ' The long stroke runs from the left end of the overbar down to lineX1, just below the
            ' radicand's lowest point.
            gr.DrawLine(pen1, lineX2, storeTopY, lineX1, SaveRootBottomY + (gr.MeasureString(getString, Font).Height * useScale))

            ' The short tick rises up and to the left from the bottom of the long stroke by 0.2 of
            ' the line height in both directions.
            gr.DrawLine(pen1, lineX1, SaveRootBottomY + (gr.MeasureString(getString, Font).Height * useScale), CSng(lineX1 - (gr.MeasureString(getString, Font).Height * 0.2)), CSng(SaveRootBottomY + (gr.MeasureString(getString, Font).Height * (useScale - 0.2))))
            pen1.Dispose()
            gr.SmoothingMode = Drawing2D.SmoothingMode.None

        End If


    End Sub

    ''' <summary>
    ''' Draws a superscript and then restores Y and Font. When the exponent contains a fraction, it
    ''' is drawn at half size with Y moved down by 0.21 of the font size. Otherwise the text is
    ''' drawn at 0.65 size, except in the cases noted below.
    ''' </summary>
    Private Sub fExponent(ByVal getString As String, ByVal printIt As Boolean)

        Dim savefont As Font
        savefont = Font

        If InStr(getString, "<F>") <> 0 Then

            Dim savegetY As Single

            savegetY = Y

            Y = Y + (Font.Size * 0.21)

            Font = New Font(Font.Name, Font.Size * 0.5)

            fControl(getString, printIt, False)

            Y = savegetY

        Else

            Dim savegetY As Single
            Dim getStr As String

            savegetY = Y

            ' A lone "o" is raised by 0.2 of the font size.
            If getString = "o" Then
                Y = Y - (Font.Size * 0.2)
            End If

            ' Pointer marks are removed before the comparison, so a + or - carrying a pointer mark
            ' still counts as a lone sign.
            getStr = getString.Replace("<P>W|<p>", "")
            getStr = getStr.Replace("<P>|<p>", "")

            If isChemistry = False And (getStr = "+" Or getStr = "-") Then

                '+ or - superscripts look odd when the font becomes smaller

                Y = Y - (Font.Size * 0.2)

            Else

                Font = New Font(Font.Name, Font.Size * 0.65)

            End If

            fControl(getString, printIt, False)

            Y = savegetY

        End If

        ' Only a font created in this routine is disposed. When no font was created, as on the +/-
        ' path, Font is still savefont and is kept.
        If Font IsNot savefont Then Font.Dispose()
        Font = savefont

    End Sub

    ''' <summary>
    ''' Draws a run in another color. A numeric "&lt;I&gt;n&lt;i&gt;" prefix is read as a 32-bit
    ''' ARGB value, and any other prefix, or none, uses CTagColor. The temporary brush is disposed
    ''' and the previous brush restored afterwards.
    ''' </summary>
    Private Sub fColor(ByVal getString As String, ByVal printIt As Boolean)

        Dim savewhichBrush As Brush = whichBrush

        Dim currentIndex As Integer
        Dim whatsInBrakets As String


        currentIndex = 3
        whatsInBrakets = ""

        If getString.IndexOf("<") = 0 And getString.IndexOf("I") = 1 And getString.IndexOf(">") = 2 Then

            Do Until currentIndex >= getString.Length - 3

                whatsInBrakets = whatsInBrakets & getString.Substring(currentIndex, 1)
                currentIndex = currentIndex + 1

                If getString.Substring(currentIndex, 1) = "<" And getString.Substring(currentIndex + 1, 1) = "i" And getString.Substring(currentIndex + 2, 1) = ">" Then
                    getString = getString.Substring(currentIndex + 3)
                    Exit Do
                End If

            Loop

        End If

        If whatsInBrakets.Length > 0 And IsNumeric(whatsInBrakets) Then

            whichBrush = New SolidBrush(Color.FromArgb(CInt(whatsInBrakets)))

        Else

            whichBrush = New SolidBrush(CTagColor)

        End If

        fControl(getString, printIt, False)

        whichBrush.Dispose()
        whichBrush = savewhichBrush

    End Sub

    ''' <summary>
    ''' Draws a pointer mark in a fixed blue. A string containing Q shows "?" in place of each Q and
    ''' leaves PencilX/PencilY unchanged. Any other string records the pen position there.
    ''' </summary>
    Private Sub fPointer(ByVal getString As String, ByVal printIt As Boolean)

        If getString.IndexOf("Q") > -1 Then

            getString = getString.Replace("Q", "?")

        Else

            PencilX = X
            PencilY = Y

        End If

        Dim compareString As String = getString

        ' "W|" is measured like "|" but never drawn, so it acts as an invisible marker that still
        ' takes up space.
        If getString = "W|" Then
            compareString = "|"
        End If

        If printIt = True Then
            If getString <> "W|" Then
                Using pointerBrush As New SolidBrush(Color.FromArgb(33, 93, 198))
                    gr.DrawString(compareString, Font, pointerBrush, X, Y)
                End Using
            End If
        End If

        ' The pen advances by only part of the glyph's width: 0.75 for "?" and 0.5 otherwise.
        If compareString = "?" Then

            X = X + gr.MeasureString(compareString, Font).Width * 0.75

        Else

            X = X + gr.MeasureString(compareString, Font).Width * 0.5

        End If

    End Sub

    Private Sub fSkipLine(ByVal getString As String, ByVal printIt As Boolean)
        spaceLine(getString)
        fControl(getString, printIt, False)
    End Sub

    ''' <summary>
    ''' Starts a new line one plain-text height of getString below saveBottomY, then adds the Y from
    ''' a measuring pass. Y is read before fControl runs, so any move fControl makes to Y is
    ''' overwritten. X then returns to the left margin.
    ''' </summary>
    Private Sub spaceLine(ByVal getString As String)

        Y = saveBottomY + gr.MeasureString(getString, Font).Height

        saveBottomY = Y

        Y = Y + fControl(getString, False, False).Y
        X = startX

    End Sub

    Private Sub fCrossOut(ByVal getString As String, ByVal printIt As Boolean)



        ' With an "IGNORE," prefix, the rest of the string is drawn as plain text without tag
        ' parsing. The pen advances by its typographic width, which excludes MeasureString's
        ' default padding, plus a quarter of a space.
        If getString.StartsWith("IGNORE,") Then

            getString = getString.Remove(0, 7)

            If printIt = True Then
                gr.DrawString(getString, Font, whichBrush, X, Y)
            End If

            X = X + (gr.MeasureString(getString, Font, 1000, StringFormat.GenericTypographic).Width) + (gr.MeasureString(" ", Font).Width * 0.25)

        Else

            ' This local startX shadows the left-margin field and holds where the crossed-out run
            ' begins.
            Dim startX As Single = X
            Dim yOffset As Single

            fControl(getString, printIt, False)

            If printIt = True Then

                If Font.Name = "GalmevexFont" Then
                    yOffset = 0.5
                Else
                    yOffset = 0.7
                End If

                ' The strike line uses ForeColor, not whichBrush, so a surrounding color tag does
                ' not recolor it.
                Dim pen1 As New Pen(ForeColor, 1)

                gr.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

                ' The diagonal rises from the lower left of the run (0.5 of the line height with
                ' GalmevexFont, 0.7 otherwise) to 0.2 of the line height just past its right end.
                gr.DrawLine(pen1, CSng(startX + (gr.MeasureString(getString, Font).Height * 0.1)), Y + (gr.MeasureString(getString, Font).Height * yOffset), CSng(X + (gr.MeasureString(getString, Font).Height * 0.05)), CSng(Y + (gr.MeasureString(getString, Font).Height * 0.2)))

                'y+ is down, y- is up
                gr.SmoothingMode = Drawing2D.SmoothingMode.None
                pen1.Dispose()

            End If

        End If

    End Sub
End Class
