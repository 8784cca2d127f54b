' Draws geometry figures (a labelled triangle, flat area shapes and solid volume shapes) onto the
' Graphics object gr from a comma-separated spec whose first field names the figure and whose
' later fields are label or angle texts. Each figure is drawn relative to the shared X,Y cursor.
' For each label, X,Y is moved to an anchor, fControl prints the text there, and the cursor is
' then restored. At the end X moves past the figure, and bottomY, saveBottomY and SaveRootBottomY
' are raised so that later lines start below it. RemoveShapeTags strips label tags so widths can
' be measured, and ShapeRoundAll rounds numeric triangle fields before the geometry is computed.
Partial Public Class clsFprint

#Region " Print shapes: "

    ''' <summary>
    ''' Nothing is drawn unless printIt is True. A spec whose first field matches no branch creates
    ''' and disposes the pen and updates MaxX, but draws nothing.
    ''' </summary>
    Private Sub fShape(ByVal getString As String, ByVal printIt As Boolean)
        Dim messUp() As String = getString.Split(",")
        ' This method only ever sets InShape to True; it never clears it.
        If getString.IndexOf("|<p>") > -1 And printIt Then InShape = True
        If printIt And messUp.Length > 0 Then
            Dim getPen As Pen = New Pen(whichBrush, 1)
            gr.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            If messUp(0) = "triangle" Then
                'args(0) = triangle; args(1) = angle measure; args(2) = diagram measure/base    ; args(3) = diagram measure/left; args(4) = PAT;
                Dim numbStr As String
                Dim midX As Single, rightX As Single, height As Single = Y
                Call ShapeRoundAll(messUp)
                Dim PATdif As Single
                ''Paint verteces.
                Dim angleAdj As Single, leftX As Single, rightRad1 As Single, isAcute As Single = -1, adjust As Single
                ' Lowers the figure by 0.9 of a text line so its apex sits below the current line
                ' of text.
                Y = Y + gr.MeasureString(messUp(0), Font).Height * 0.9
                ' leftX is the apex x, X is the bottom-left corner and rightX is the bottom-right
                ' corner. The defaults give an apex straight above X and a base 25 font sizes
                ' long.
                leftX = X
                rightX = X + Font.Size * 25
                If messUp.Length > 2 Then
                    numbStr = messUp(2).Replace("<P>|<p>", "").Replace("<P>W|<p>", "") ' bottom angle is added first.
                    If IsNumeric(numbStr) Then
                        ' A field 2 of 90 keeps the apex above X; smaller values move it right and
                        ' values over 90 move it left. With Font.Size 10 and 60, leftX = X +
                        ' 250*30/45 = X+166.7; with 120 it is X-166.7.
                        leftX = X + Font.Size * 25 * (90 - CDbl(numbStr)) / 45
                        ' isAcute stays -1 when field 2 is missing or non-numeric. Later tests
                        ' treat -1, and any value not above 0, as "field 2 not given".
                        isAcute = CSng(numbStr)
                    End If
                End If
                If messUp.Length > 1 Then 'right angle is added second.
                    numbStr = messUp(1).Replace("<P>|<p>", "").Replace("<P>W|<p>", "")
                    ' Field 1 stretches the base. With Font.Size 10 and 60, rightX = X + 250 +
                    ' 250*15/45 = X+333.3; 45 gives the default X+250.
                    If IsNumeric(numbStr) Then rightX = X + Font.Size * 25 + Font.Size * 25 * (CDbl(numbStr) - 45) / 45
                End If
                If messUp.Length > 3 Then 'top remote angle must be processed however.
                    ' If field 1 is not numeric, field 1 is derived from field 3 and field 2 as
                    ' 180 minus their sum. For example, 70 and 50 give 60, so rightX = X+333.3 at
                    ' Font.Size 10. This happens only when field 2 parsed as greater than 0.
                    If Not IsNumeric(numbStr) Then
                        numbStr = messUp(3).Replace("<P>|<p>", "").Replace("<P>W|<p>", "")
                        If IsNumeric(numbStr) And isAcute > 0 Then
                            angleAdj = 180 - (CSng(numbStr) + isAcute)
                            rightX = X + Font.Size * 25 + Font.Size * 25 * (angleAdj - 45) / 45
                        End If
                    Else
                        ' If field 1 is numeric but field 2 was not, the apex angle is derived
                        ' instead as 180 - (field 3 + field 1). For example, 40 and 70 give 70, so
                        ' leftX = X + 250*20/45 = X+111.1. Field 1 is re-read because numbStr now
                        ' holds field 3.
                        If isAcute = -1 Then
                            numbStr = messUp(3).Replace("<P>|<p>", "").Replace("<P>W|<p>", "")
                            If IsNumeric(numbStr) Then
                                rightRad1 = 180 - (CSng(numbStr) + CSng(messUp(1).Replace("<P>|<p>", "").Replace("<P>W|<p>", "")))
                                leftX = X + Font.Size * 25 * (90 - rightRad1) / 45
                            End If
                        End If
                    End If
                End If
                'ALLOW MORE THAN ONE DIAGRAM FOR EACH ANSWER CHOICE TO OVERLAP ON X COORDINATES:
                If leftX < startX Then 'shift all three coordinates to the right if the left x coordinate is the outer-left most vertex.
                    ' Moves the whole triangle right so the apex lines up with startX. For
                    ' example, startX 100 and leftX 80 give a shift of 20 for leftX, rightX and X
                    ' alike, so the shape is unchanged.
                    adjust = Math.Abs(startX - leftX)
                    leftX = leftX + adjust
                    rightX = rightX + adjust
                    X = X + adjust
                End If
                Dim saveX As Single = X, saveY1 As Single = Y
                ' Anchors field 4 halfway between the apex x and the bottom-left x, at mid-height
                ' (Y + 9.5 font sizes).
                X = (leftX + X) / 2
                Y = (Y + (Y + Font.Size * 19)) / 2
                midX = X
                If messUp.Length > 4 Then fControl(messUp(4) + "   ", printIt, False)
                ' PATdif is how far fControl moved X while printing field 4; it is 0 when there is
                ' no field 4. The triangle is then pushed right by that amount so it does not
                ' overlap the label.
                PATdif = Math.Abs(X - midX)
                X = saveX
                Y = saveY1
                leftX = leftX + PATdif
                rightX = rightX + PATdif
                X = X + PATdif
                'DRAW TRIANGLE.
                gr.DrawLine(getPen, leftX, Y, X, Y + Font.Size * 20) 'draw left side.
                gr.DrawLine(getPen, X, Y + Font.Size * 20, rightX, Y + Font.Size * 20) 'draw base.
                gr.DrawLine(getPen, rightX, Y + Font.Size * 20, leftX, Y) 'draw right side.
                If messUp.Length > 2 Then
                    If messUp(2) = "90" Then
                        gr.DrawLine(getPen, X, Y + Font.Size * 18, X + Font.Size * 2, Y + Font.Size * 18)
                        gr.DrawLine(getPen, X + Font.Size * 2, Y + Font.Size * 18, X + Font.Size * 2, Y + Font.Size * 20)
                    End If
                End If
                'Put the label in the very center of the triangle:
                saveX = X
                saveY1 = Y
                ' Field 6 is anchored at the horizontal midpoint between the apex and the
                ' bottom-right corner plus one font size, at mid-height.
                X = (rightX + leftX) / 2 + Font.Size
                Y = (Y + (Y + Font.Size * 19)) / 2
                If messUp.Length > 6 Then fControl(messUp(6), printIt, False)
                X = saveX : Y = saveY1
                Y = Y + Font.Size * 20.5
                If messUp.Length > 5 Then
                    ' Centres field 5 under the base, half a font size below the base line at 20
                    ' font sizes. The text is measured with tags removed so that tag characters do
                    ' not widen it.
                    X = (X + rightX) / 2 - gr.MeasureString(RemoveShapeTags(messUp(5)), Font).Width / 2
                    fControl(messUp(5), printIt, False)
                End If
                'ANGLE LEFT:
                X = saveX : Y = saveY1
                X = (((leftX + X) / 2 + leftX) / 2) + Font.Size
                Y = Y + Font.Size * 4.5
                ' Field 1 is printed near the apex with a fixed tag sequence appended, but only
                ' when the spec has at least three fields.
                If messUp.Length > 2 Then fControl(messUp(1) + " <E><E>O<e><e>", printIt, False)
                'ANGLE TOP:
                X = saveX : Y = saveY1
                ' This works out to X + (leftX - X)/8 + Font.Size: one eighth of the way from the
                ' bottom-left corner toward the apex, just above the base.
                X = ((((leftX + X) / 2 + X) / 2 + X) / 2) + Font.Size
                Y = Y + Font.Size * 17.5
                If messUp.Length > 2 Then
                    If Not messUp(2) = "90" Then fControl(messUp(2) + " <E><E>O<e><e>", printIt, False)
                End If
                'ANGLE RIGHT:
                X = saveX : Y = saveY1
                X = ((((rightX + leftX) / 2 + rightX) / 2 + rightX) / 2)
                Y = Y + Font.Size * 17.5
                If messUp.Length > 3 Then
                    X = X - gr.MeasureString(RemoveShapeTags(messUp(3)), Font).Width * 1.5
                    fControl(messUp(3) + " <E><E>O<e><e>", printIt, False)
                End If
                'VERTEX LETTER LEFT:
                X = leftX - Font.Size * 0.5
                Y = saveY1
                Y = Y - Font.Size * 1.5
                If messUp.Length > 7 Then fControl(messUp(7), printIt, False)
                'VERTEX LETTER TOP:
                X = saveX - Font.Size * 0.5
                Y = saveY1
                Y = Y + Font.Size * 20.5
                If messUp.Length > 8 Then fControl(messUp(8), printIt, False)
                'VERTEX LETTER RIGHT:
                X = rightX - Font.Size * 0.5
                Y = saveY1
                Y = Y + Font.Size * 20.5
                If messUp.Length > 9 Then fControl(messUp(9), printIt, False)
                'RE-ADJUST x and y axis; add one space for every new line.
                X = Math.Max(rightX, leftX) + Font.Size * 2
                Y = height
                ' Math.Max only ever raises bottomY, so the deepest figure on the line decides
                ' where the next line starts. The two saved bottoms follow it.
                bottomY = Math.Max(saveY1 + Font.Size * 21, bottomY)
                saveBottomY = Math.Max(bottomY, saveBottomY)
                SaveRootBottomY = Math.Max(bottomY, SaveRootBottomY)
            ElseIf messUp(0) = "area-rectangle" Then
                ' The square has 15-font-size sides. Field 1 is printed first at its left edge, at
                ' mid-height, and saveX is taken after that call, so the square is drawn wherever
                ' the label ended.
                Dim saveY As Single = Y, saveX As Single
                Y = (Y + (Y + Font.Size * 14)) / 2
                If messUp.Length > 1 Then fControl(messUp(1) + "  ", printIt, False)
                saveX = X
                Y = saveY : Y = Y + Font.Size * 15.5
                ' Field 2 is centred under the square's bottom edge, at X + 7.5 font sizes of the
                ' already shifted X.
                X = (X + (X + Font.Size * 15)) / 2
                If messUp.Length > 2 Then
                    X = X - gr.MeasureString(RemoveShapeTags(messUp(2)), Font).Width * 0.5
                    fControl(messUp(2), printIt, False)
                End If
                X = saveX : Y = saveY
                gr.DrawLine(getPen, X, Y, X, Y + Font.Size * 15)
                gr.DrawLine(getPen, X, Y + Font.Size * 15, X + Font.Size * 15, Y + Font.Size * 15)
                gr.DrawLine(getPen, X + Font.Size * 15, Y + Font.Size * 15, X + Font.Size * 15, Y)
                gr.DrawLine(getPen, X + Font.Size * 15, Y, X, Y)
                X = X + Font.Size * 15.5
                bottomY = Math.Max(saveY + Font.Size * 16, bottomY)
                saveBottomY = Math.Max(bottomY, saveBottomY)
                SaveRootBottomY = Math.Max(bottomY, SaveRootBottomY)
            ElseIf messUp(0) = "area-circle" Then
                ' The circle is 16 font sizes across. Field 1 is anchored 7.5 font sizes right of
                ' and below the bounding box's top-left corner, near the centre.
                gr.DrawEllipse(getPen, X, Y, Font.Size * 16, Font.Size * 16)
                Dim saveY As Single = Y, saveX As Single = X
                Y = Y + Font.Size * 7.5 : X = X + Font.Size * 7.5
                If messUp.Length > 1 Then
                    'this has been changed to a radius measure.
                    'starting at the circle center, draw a hatchbrush line to (center - 50%) to the 45 degree of the circle.
                    Dim redBrush As Drawing2D.HatchBrush = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.LargeCheckerBoard, Color.White, ForeColor)
                    Dim redPen As Pen = New Pen(redBrush, 1)
                    gr.DrawLine(redPen, X - Font.Size * 7.5F, Y + Font.Size * 0.5F, X - Font.Size * 0.3F, Y + Font.Size * 0.5F)
                    fControl(messUp(1), printIt, False)
                    redPen.Dispose() : redBrush.Dispose()
                End If
                X = saveX : Y = saveY
                X = X + Font.Size * 17
                bottomY = Math.Max(saveY + Font.Size * 16, bottomY)
                saveBottomY = Math.Max(bottomY, saveBottomY)
                SaveRootBottomY = Math.Max(bottomY, SaveRootBottomY)
            ElseIf messUp(0) = "area-triangle" Then
                ' An isosceles outline with a 20-font-size base, a height of 15 font sizes and its
                ' apex at X + 10 font sizes.
                gr.DrawLine(getPen, X, Y + Font.Size * 15, X + Font.Size * 10, Y)
                gr.DrawLine(getPen, X + Font.Size * 10, Y, X + Font.Size * 20, Y + Font.Size * 15)
                gr.DrawLine(getPen, X, Y + Font.Size * 15, X + Font.Size * 20, Y + Font.Size * 15)
                Dim saveY As Single = Y, saveX As Single = X
                Y = Y + Font.Size * 7.5 : X = X + Font.Size * 10
                If messUp.Length > 1 Then
                    'this has been changed to a radius measure.
                    'starting at the circle center, draw a hatchbrush line to (center - 50%) to the 45 degree of the circle.
                    Dim redBrush As Drawing2D.HatchBrush = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.LargeCheckerBoard, Color.White, ForeColor)
                    Dim redPen As Pen = New Pen(redBrush, 1)
                    ' The hatched line runs from the apex straight down to the base; field 1 is
                    ' printed beside it.
                    gr.DrawLine(redPen, X, Y - Font.Size * 7.5F, X, Y + Font.Size * 7.5F)
                    fControl(messUp(1), printIt, False)
                    redPen.Dispose() : redBrush.Dispose()
                End If
                X = saveX : Y = saveY
                If messUp.Length > 2 Then
                    ' Field 2 is centred under the middle of the base, half a font size below it.
                    Y = Y + Font.Size * 15.5 : X = X + Font.Size * 10
                    X = X - gr.MeasureString(RemoveShapeTags(messUp(2)), Font).Width * 0.5
                    fControl(messUp(2), printIt, False)
                End If
                X = saveX : Y = saveY
                X = X + Font.Size * 21
                bottomY = Math.Max(saveY + Font.Size * 17, bottomY)
                saveBottomY = Math.Max(bottomY, saveBottomY)
                SaveRootBottomY = Math.Max(bottomY, SaveRootBottomY)
            ElseIf messUp(0) = "area-parallelogram" Then
                ' The bottom edge is 20 font sizes long, the top edge is offset 5 font sizes to
                ' the right, and the shape is 12 font sizes tall.
                gr.DrawLine(getPen, X, Y + Font.Size * 12, X + Font.Size * 20, Y + Font.Size * 12) 'draw bottom line
                gr.DrawLine(getPen, X + Font.Size * 20, Y + Font.Size * 12, X + Font.Size * 25, Y) 'draw right line
                gr.DrawLine(getPen, X + Font.Size * 25, Y, X + Font.Size * 5, Y) 'draw top line
                gr.DrawLine(getPen, X + Font.Size * 5, Y, X, Y + Font.Size * 12) 'draw left line.
                Dim saveY As Single = Y, saveX As Single = X
                Y = Y + Font.Size * 5.5 : X = X + Font.Size * 12
                If messUp.Length > 1 Then
                    'this has been changed to a radius measure.
                    'starting at the circle center, draw a hatchbrush line to (center - 50%) to the 45 degree of the circle.
                    Dim redBrush As Drawing2D.HatchBrush = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.LargeCheckerBoard, Color.White, ForeColor)
                    Dim redPen As Pen = New Pen(redBrush, 1)
                    ' A vertical hatched line at X + 12 font sizes spans from the top edge to the
                    ' bottom edge, with field 1 beside it.
                    gr.DrawLine(redPen, X, Y - Font.Size * 5.5F, X, Y + Font.Size * 6.5F)
                    fControl(messUp(1), printIt, False)
                    redPen.Dispose() : redBrush.Dispose()
                End If
                X = saveX : Y = saveY
                If messUp.Length > 2 Then
                    Y = Y + Font.Size * 12.5 : X = X + Font.Size * 10
                    X = X - gr.MeasureString(RemoveShapeTags(messUp(2)), Font).Width * 0.5
                    fControl(messUp(2), printIt, False)
                End If
                X = saveX : Y = saveY
                X = X + Font.Size * 26
                bottomY = Math.Max(saveY + Font.Size * 13, bottomY)
                saveBottomY = Math.Max(bottomY, saveBottomY)
                SaveRootBottomY = Math.Max(bottomY, SaveRootBottomY)
            ElseIf messUp(0) = "area-trapezoid" Then
                Dim saveX As Single = X, saveY As Single = Y
                ' Field 1 is centred above the shape, and Y then drops by 0.9 of its line height
                ' so the outline is drawn below that text.
                If messUp.Length > 1 Then
                    X = X + Font.Size * 12.5
                    X = X - gr.MeasureString(RemoveShapeTags(messUp(1)), Font).Width * 0.5
                    fControl(messUp(1), printIt, False)
                    Y = Y + gr.MeasureString(messUp(1), Font).Height * 0.9
                End If
                X = saveX
                ' The bottom edge runs from X to X + 25 font sizes and the top edge from 5 to 20
                ' font sizes, with a height of 12 font sizes.
                gr.DrawLine(getPen, X, Y + Font.Size * 12, X + Font.Size * 25, Y + Font.Size * 12) 'draw bottom line
                gr.DrawLine(getPen, X + Font.Size * 25, Y + Font.Size * 12, X + Font.Size * 20, Y) 'draw right line
                gr.DrawLine(getPen, X + Font.Size * 20, Y, X + Font.Size * 5, Y) 'draw top line
                gr.DrawLine(getPen, X + Font.Size * 5, Y, X, Y + Font.Size * 12) 'draw left line.
                Y = Y + Font.Size * 5.5 : X = X + Font.Size * 12.5
                If messUp.Length > 2 Then
                    'this has been changed to a radius measure.
                    'starting at the circle center, draw a hatchbrush line to (center - 50%) to the 45 degree of the circle.
                    Dim redBrush As Drawing2D.HatchBrush = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.LargeCheckerBoard, Color.White, ForeColor)
                    Dim redPen As Pen = New Pen(redBrush, 1)
                    gr.DrawLine(redPen, X, Y - Font.Size * 5.5F, X, Y + Font.Size * 6.5F)
                    fControl(messUp(2), printIt, False)
                    redPen.Dispose() : redBrush.Dispose()
                End If
                ' After this reset, field 3 and bottomY are measured from the original Y, not from
                ' the Y that was lowered for field 1.
                X = saveX : Y = saveY
                If messUp.Length > 3 Then
                    Y = Y + Font.Size * 14 : X = X + Font.Size * 12.5
                    X = X - gr.MeasureString(RemoveShapeTags(messUp(3)), Font).Width * 0.5
                    fControl(messUp(3), printIt, False)
                End If
                X = saveX : Y = saveY
                X = X + Font.Size * 26
                bottomY = Math.Max(saveY + Font.Size * 14.5, bottomY)
                saveBottomY = Math.Max(bottomY, saveBottomY)
                SaveRootBottomY = Math.Max(bottomY, SaveRootBottomY)
            ElseIf messUp(0) = "volume-box" Then
                ' The first four lines draw a 10-font-size front face. The next four draw the same
                ' face moved 5 font sizes right and 5 up, and the last four join their corners.
                gr.DrawLine(getPen, X, Y + Font.Size * 5, X, Y + Font.Size * 15) 'draw left line
                gr.DrawLine(getPen, X, Y + Font.Size * 15, X + Font.Size * 10, Y + Font.Size * 15) 'draw bottom line
                gr.DrawLine(getPen, X + Font.Size * 10, Y + Font.Size * 15, X + Font.Size * 10, Y + Font.Size * 5) 'draw right line
                gr.DrawLine(getPen, X + Font.Size * 10, Y + Font.Size * 5, X, Y + Font.Size * 5) 'draw top line.
                gr.DrawLine(getPen, X + Font.Size * 5, Y, X + Font.Size * 5, Y + Font.Size * 10)
                gr.DrawLine(getPen, X + Font.Size * 5, Y + Font.Size * 10, X + Font.Size * 15, Y + Font.Size * 10)
                gr.DrawLine(getPen, X + Font.Size * 15, Y + Font.Size * 10, X + Font.Size * 15, Y)
                gr.DrawLine(getPen, X + Font.Size * 15, Y, X + Font.Size * 5, Y)
                gr.DrawLine(getPen, X, Y + Font.Size * 5, X + Font.Size * 5, Y)
                gr.DrawLine(getPen, X + Font.Size * 10, Y + Font.Size * 5, X + Font.Size * 15, Y)
                gr.DrawLine(getPen, X, Y + Font.Size * 15, X + Font.Size * 5, Y + Font.Size * 10)
                gr.DrawLine(getPen, X + Font.Size * 10, Y + Font.Size * 15, X + Font.Size * 15, Y + Font.Size * 10)
                Dim saveY As Single = Y, saveX As Single = X
                ' Field 1 is centred under the front bottom edge, field 2 sits beside the lower
                ' right joining edge, and field 3 sits right of the back face.
                Y = Y + Font.Size * 15.5 : X = X + Font.Size * 5
                If messUp.Length > 1 Then
                    X = X - gr.MeasureString(RemoveShapeTags(messUp(1)), Font).Width * 0.5
                    fControl(messUp(1), printIt, False)
                End If
                X = saveX : Y = saveY
                X = X + Font.Size * 12.5 : Y = Y + Font.Size * 12.5
                If messUp.Length > 2 Then
                    fControl(messUp(2), printIt, False)
                End If
                X = saveX : Y = saveY
                X = X + Font.Size * 15.25 : Y = Y + Font.Size * 4.5
                If messUp.Length > 3 Then fControl(messUp(3), printIt, False)
                ' Unlike the other branches, X is not restored here. The advance is wherever X
                ' ends: X + 15.25 font sizes, or further if fControl moved it while printing field
                ' 3.
                Y = saveY
                bottomY = Math.Max(saveY + Font.Size * 15.5, bottomY)
                saveBottomY = Math.Max(bottomY, saveBottomY)
                SaveRootBottomY = Math.Max(bottomY, SaveRootBottomY)
            ElseIf messUp(0) = "volume-cylinder" Then
                ' Two 16-by-4-font-size ellipses are placed 13 font sizes apart, with side lines
                ' joining them at the ellipses' mid-heights.
                gr.DrawEllipse(getPen, X, Y, Font.Size * 16, Font.Size * 4)
                gr.DrawEllipse(getPen, X, Y + Font.Size * 13, Font.Size * 16, Font.Size * 4)
                gr.DrawLine(getPen, X, Y + Font.Size * 2, X, Y + Font.Size * 15)
                gr.DrawLine(getPen, X + Font.Size * 16, Y + Font.Size * 2, X + Font.Size * 16, Y + Font.Size * 15)
                'this has been changed to a radius measure.
                'starting at the circle center, draw a hatchbrush line to (center - 50%) to the 45 degree of the circle.
                Dim redBrush As Drawing2D.HatchBrush = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.LargeCheckerBoard, Color.White, ForeColor)
                Dim redPen As Pen = New Pen(redBrush, 1)
                Dim saveY As Single = Y, saveX As Single = X
                Y = Y + Font.Size * 7.5 : X = X + Font.Size * 8
                If messUp.Length > 1 Then
                    ' The hatched height line runs down the centre from the top ellipse's middle
                    ' to the bottom ellipse's middle, and field 1 is printed a quarter font size
                    ' to its right.
                    gr.DrawLine(redPen, X, Y - Font.Size * 5.5F, X, Y + Font.Size * 7.5F)
                    X = X + Font.Size * 0.25
                    fControl(messUp(1), printIt, False)
                End If
                X = saveX : Y = saveY
                Y = Y + Font.Size * 15.5 : X = X + Font.Size * 8
                If messUp.Length > 2 Then
                    ' The hatched radius runs from the bottom centre to the right edge. Field 2 is
                    ' printed under it, starting at the centre.
                    gr.DrawLine(redPen, X, Y - Font.Size * 0.5F, X + Font.Size * 8, Y - Font.Size * 0.5F)
                    X = X + Font.Size * 0.25
                    fControl(messUp(2), printIt, False)
                End If
                ' The hatch pen here is created whether or not any labels exist, so it is disposed
                ' after both optional label blocks.
                redPen.Dispose() : redBrush.Dispose()
                X = saveX : Y = saveY
                X = X + Font.Size * 17
                bottomY = Math.Max(saveY + Font.Size * 16.5, bottomY)
                saveBottomY = Math.Max(bottomY, saveBottomY)
                SaveRootBottomY = Math.Max(bottomY, SaveRootBottomY)
            ElseIf messUp(0) = "volume-cone" Then
                ' The two slanted sides meet at X + 10 font sizes. The base is a 20-by-4-font-size
                ' ellipse whose middle lies on the slanted sides' bottom ends.
                gr.DrawLine(getPen, X, Y + Font.Size * 15, X + Font.Size * 10, Y)
                gr.DrawLine(getPen, X + Font.Size * 10, Y, X + Font.Size * 20, Y + Font.Size * 15)
                gr.DrawEllipse(getPen, X, Y + Font.Size * 13, Font.Size * 20, Font.Size * 4)
                'this has been changed to a radius measure.
                'starting at the circle center, draw a hatchbrush line to (center - 50%) to the 45 degree of the circle.
                Dim redBrush As Drawing2D.HatchBrush = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.LargeCheckerBoard, Color.White, ForeColor)
                Dim redPen As Pen = New Pen(redBrush, 1)
                Dim saveY As Single = Y, saveX As Single = X
                Y = Y + Font.Size * 7.5 : X = X + Font.Size * 10
                If messUp.Length > 1 Then
                    ' The height runs from the apex down to the base centre, and the radius runs
                    ' along the base from the centre to the right end.
                    gr.DrawLine(redPen, X, Y - Font.Size * 7.5F, X, Y + Font.Size * 7.5F)
                    X = X + Font.Size * 0.25
                    fControl(messUp(1), printIt, False)
                End If
                X = saveX : Y = saveY
                Y = Y + Font.Size * 15.5 : X = X + Font.Size * 10
                If messUp.Length > 2 Then
                    gr.DrawLine(redPen, X, Y - Font.Size * 0.5F, X + Font.Size * 10, Y - Font.Size * 0.5F)
                    X = X + Font.Size * 0.25
                    fControl(messUp(2), printIt, False)
                End If
                redPen.Dispose() : redBrush.Dispose()
                X = saveX : Y = saveY
                X = X + Font.Size * 21
                bottomY = Math.Max(saveY + Font.Size * 16.5, bottomY)
                saveBottomY = Math.Max(bottomY, saveBottomY)
                SaveRootBottomY = Math.Max(bottomY, SaveRootBottomY)
            ElseIf messUp(0) = "volume-pyramid" Then
                ' The front triangle has its apex at X + 12 font sizes. The base's back edge lies
                ' 10 font sizes down, from X + 5 to X + 25 font sizes, and the apex is joined to
                ' both back corners.
                gr.DrawLine(getPen, X, Y + Font.Size * 15, X + Font.Size * 12, Y)
                gr.DrawLine(getPen, X + Font.Size * 12, Y, X + Font.Size * 20, Y + Font.Size * 15)
                gr.DrawLine(getPen, X, Y + Font.Size * 15, X + Font.Size * 20, Y + Font.Size * 15)
                gr.DrawLine(getPen, X, Y + Font.Size * 15, X + Font.Size * 5, Y + Font.Size * 10)
                gr.DrawLine(getPen, X + Font.Size * 20, Y + Font.Size * 15, X + Font.Size * 25, Y + Font.Size * 10)
                gr.DrawLine(getPen, X + Font.Size * 5, Y + Font.Size * 10, X + Font.Size * 25, Y + Font.Size * 10)
                gr.DrawLine(getPen, X + Font.Size * 12, Y, X + Font.Size * 5, Y + Font.Size * 10)
                gr.DrawLine(getPen, X + Font.Size * 12, Y, X + Font.Size * 25, Y + Font.Size * 10)
                'this has been changed to a radius measure.
                'starting at the circle center, draw a hatchbrush line to (center - 50%) to the 45 degree of the circle.
                Dim redBrush As Drawing2D.HatchBrush = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.LargeCheckerBoard, Color.White, ForeColor)
                Dim redPen As Pen = New Pen(redBrush, 1)
                Dim saveY As Single = Y, saveX As Single = X
                Y = Y + Font.Size * 7.5 : X = X + Font.Size * 12
                If messUp.Length > 1 Then
                    ' The hatched height line runs from the apex down 12.5 font sizes at X + 12
                    ' font sizes, with field 1 beside it.
                    gr.DrawLine(redPen, X, Y - Font.Size * 7.5F, X, Y + Font.Size * 5)
                    X = X + Font.Size * 0.25
                    fControl(messUp(1), printIt, False)
                End If
                redPen.Dispose() : redBrush.Dispose()
                X = saveX : Y = saveY
                Y = Y + Font.Size * 15.5 : X = X + Font.Size * 10
                If messUp.Length > 2 Then
                    X = X - gr.MeasureString(RemoveShapeTags(messUp(2)), Font).Width * 0.5
                    fControl(messUp(2), printIt, False)
                End If
                X = saveX : Y = saveY
                ' Field 3 sits just right of the back-right corner. X after fControl then feeds
                ' rightX on the next line.
                Y = Y + Font.Size * 12.25 : X = X + Font.Size * 22.75
                If messUp.Length > 3 Then fControl(messUp(3), printIt, False)
                Dim rightX As Single = X + Font.Size 'make it so bottomY adds a blank line if needed.
                X = saveX : Y = saveY
                ' The advance is at least 25 font sizes, or more if field 3 printed past that
                ' point.
                X = Math.Max(rightX, X + Font.Size * 25)
                bottomY = Math.Max(saveY + Font.Size * 16, bottomY)
                saveBottomY = Math.Max(bottomY, saveBottomY)
                SaveRootBottomY = Math.Max(bottomY, SaveRootBottomY)
            ElseIf messUp(0) = "volume-sphere" Then
                ' A 16-font-size circle with a flattened 16-by-4-font-size ellipse across its
                ' middle. The radius line and field 1 are placed exactly as in area-circle.
                gr.DrawEllipse(getPen, X, Y, Font.Size * 16, Font.Size * 16)
                gr.DrawEllipse(getPen, X, Y + Font.Size * 6, Font.Size * 16, Font.Size * 4)
                'this has been changed to a radius measure.
                'starting at the circle center, draw a hatchbrush line to (center - 50%) to the 45 degree of the circle.
                Dim saveY As Single = Y, saveX As Single = X
                Y = Y + Font.Size * 7.5 : X = X + Font.Size * 7.5
                If messUp.Length > 1 Then
                    Dim redBrush As Drawing2D.HatchBrush = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.LargeCheckerBoard, Color.White, ForeColor)
                    Dim redPen As Pen = New Pen(redBrush, 1)
                    gr.DrawLine(redPen, X - Font.Size * 7.5F, Y + Font.Size * 0.5F, X - Font.Size * 0.3F, Y + Font.Size * 0.5F)
                    fControl(messUp(1), printIt, False)
                    redPen.Dispose() : redBrush.Dispose()
                End If
                X = saveX : Y = saveY
                X = X + Font.Size * 17
                bottomY = Math.Max(saveY + Font.Size * 16, bottomY)
                saveBottomY = Math.Max(bottomY, saveBottomY)
                SaveRootBottomY = Math.Max(bottomY, SaveRootBottomY)
            End If
            ' MaxX keeps the rightmost X reached, and is updated for every printed spec, including
            ' ones that matched no branch.
            MaxX = Math.Max(MaxX, X)
            gr.SmoothingMode = Drawing2D.SmoothingMode.None
            getPen.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Strips the P, C, F, E and R tags in both cases so MeasureString sees only visible text.
    ''' "&lt;P&gt;W" must go before "&lt;P&gt;"; otherwise "&lt;P&gt;W5&lt;p&gt;" would measure as
    ''' "W5" instead of "5".
    ''' </summary>
    Private Function RemoveShapeTags(ByVal getString As String) As String
        RemoveShapeTags = getString.Replace("<P>W", "").Replace("<P>", "").Replace("<p>", "").Replace("<C>", "").Replace("<c>", "")
        RemoveShapeTags = RemoveShapeTags.Replace("<F>", "").Replace("<f>", "").Replace("<E>", "").Replace("<e>", "").Replace("<R>", "").Replace("<r>", "")
    End Function
    ''' <summary>
    ''' Rounds each numeric entry in place to two decimals and writes it back as text, so "59.999"
    ''' becomes "60". Entries wrapped in tags, such as "&lt;P&gt;60", fail IsNumeric and are left
    ''' unchanged.
    ''' </summary>
    Private Sub ShapeRoundAll(ByRef getArr() As String)
        For i As Integer = 0 To getArr.Length - 1
            If IsNumeric(getArr(i)) Then getArr(i) = Math.Round(CSng(getArr(i)), 2)
        Next
    End Sub

#End Region

End Class
