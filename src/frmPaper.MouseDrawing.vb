' Handles live mouse drawing on the paper surface. While a button is held, the move handler
' repaints a clean background copy and overlays a preview of the point, line, circle or chosen
' polygon running from the press location to the cursor. The release handler turns the same
' geometry into stored points and objects. Both handlers read shared form state that the press
' handler sets first: MouseDownX/Y, MouseIsDown, MouseRightIsDown, DrawWhat, DrawShape and
' ClickedSolve. On release, a left-button drag snaps its end through NearPoint, records an undo
' state, builds the shape side by side with CreatePoint and AfterPointCreate, checks intersections
' and redraws; a right-button drag moves line endpoints instead, guarded by CanMovePoint.
Imports System.Drawing.Drawing2D

Partial Public Class frmPaper
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Redraws the preview on every move while a button is held; nothing is stored here, and the
    ''' release handler builds the real objects. Polygon previews use (sy1, sx1) = (-dy, dx), which
    ''' is the drag vector turned a quarter turn, so the extra corners sit perpendicular to the
    ''' dragged side.
    ''' </summary>
    Private Sub DrawSurface_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DrawSurface.MouseMove
        If ClickedSolve Then Exit Sub
        If Not MouseIsDown Then Exit Sub
        'first, put a picture from BufferPic as DrawBitmap as background.
        DrawSurface.BackgroundImage = BufferPic2.BackgroundImage
        ' gr is a form field that stays open after this handler ends; the previous one is disposed
        ' here before a new Graphics is made on DrawBitmap.
        If gr IsNot Nothing Then gr.Dispose()
        gr = Graphics.FromImage(DrawBitmap)
        gr.DrawImage(DrawSurface.BackgroundImage, 0, 0)
        gr.SmoothingMode = SmoothingMode.AntiAlias

        Dim p As Pen
        p = New Pen(Color.Black)

        ' Point mode and any right-button drag show only a 10-pixel dot centred on the cursor,
        ' grey for a right-button drag and black otherwise, and jump past the shape branches.
        If DrawWhat = "Point" Or MouseRightIsDown Then
            Dim p2 As Brush
            If MouseRightIsDown Then
                p2 = New SolidBrush(Color.Gray)
            Else
                p2 = New SolidBrush(Color.Black)
            End If
            gr.FillEllipse(p2, e.X - 5, e.Y - 5, 10, 10)
            p2.Dispose()
            GoTo Goahead
        End If

        ' A plain line is drawn only when no shape is chosen; every shape branch below also
        ' requires DrawWhat to be Line.
        If DrawWhat = "Line" And DrawShape = "" Then
            gr.DrawLine(p, MouseDownX, MouseDownY, e.X, e.Y)
        ElseIf DrawWhat = "Circle" Then
            ' Radius is the drag distance rounded by CInt: press at (100,100) and cursor at
            ' (103,104) give sqrt(9+16) = 5. The value stays in CurrentRadius for the release
            ' handler.
            CurrentRadius = CInt(Math.Sqrt((e.X - MouseDownX) ^ 2 + (e.Y - MouseDownY) ^ 2))
            gr.DrawEllipse(p, MouseDownX - CurrentRadius, MouseDownY - CurrentRadius, CurrentRadius * 2, CurrentRadius * 2)
        ElseIf DrawWhat = "Line" And DrawShape = "Parallelogram" Then
            'PARALLELOGRAM - first side
            Dim sx1, sy1 As Single
            ' The 1.75 factor makes the offset side 1.75 times the drag length. Corners are press
            ' - offset/4, cursor, cursor + offset and press + 3/4 offset; e.g. press (100,100) and
            ' cursor (140,100) give offset (0,70) and corners (100,82.5), (140,100), (140,170),
            ' (100,152.5), with two parallel 70-pixel sides.
            sx1 = (e.X - MouseDownX) * 1.75
            sy1 = -1 * (e.Y - MouseDownY) * 1.75

            'A B D C ABDC
            'D C A B DCAB
            gr.DrawLine(p, MouseDownX - sy1 / 4, MouseDownY - sx1 / 4, e.X, e.Y)
            gr.DrawLine(p, e.X + sy1, e.Y + sx1, e.X, e.Y)
            gr.DrawLine(p, MouseDownX + sy1 * 3 / 4, MouseDownY + sx1 * 3 / 4, e.X + sy1, e.Y + sx1)
            gr.DrawLine(p, MouseDownX - sy1 / 4, MouseDownY - sx1 / 4, MouseDownX + sy1 * 3 / 4, MouseDownY + sx1 * 3 / 4)

        ElseIf DrawWhat = "Line" And DrawShape = "Right Triangle" Then
            'figure out mouse. Mouse-mousein.
            Dim sx1, sy1 As Single
            ' The right angle sits at the press point: legs press→cursor and press→press+(sy1,sx1)
            ' have equal length, and the third line closes the hypotenuse.
            sx1 = e.X - MouseDownX
            sy1 = -1 * (e.Y - MouseDownY)

            gr.DrawLine(p, MouseDownX, MouseDownY, e.X, e.Y)
            gr.DrawLine(p, MouseDownX, MouseDownY, MouseDownX + sy1, MouseDownY + sx1)
            gr.DrawLine(p, MouseDownX + sy1, MouseDownY + sx1, e.X, e.Y)
        ElseIf DrawWhat = "Line" And DrawShape = "Square" Then
            'figure out mouse. Mouse-mousein.
            Dim sx1, sy1 As Single
            ' Same vector as the triangle without scaling, so all four sides equal the drag
            ' length: press (100,100) and cursor (140,100) give (100,100), (140,100), (140,140),
            ' (100,140).
            sx1 = e.X - MouseDownX
            sy1 = -1 * (e.Y - MouseDownY)

            gr.DrawLine(p, MouseDownX, MouseDownY, e.X, e.Y)
            gr.DrawLine(p, MouseDownX, MouseDownY, MouseDownX + sy1, MouseDownY + sx1)
            gr.DrawLine(p, MouseDownX + sy1, MouseDownY + sx1, e.X + sy1, e.Y + sx1)
            gr.DrawLine(p, e.X + sy1, e.Y + sx1, e.X, e.Y)

        ElseIf DrawWhat = "Line" And DrawShape = "Rectangle" Then
            Dim sx1, sy1 As Single
            ' Like the square, but the perpendicular sides are 1.75 times the drag length; the
            ' same 40-pixel drag gives a 40 by 70 rectangle.
            sx1 = (e.X - MouseDownX) * 1.75
            sy1 = -1 * (e.Y - MouseDownY) * 1.75

            gr.DrawLine(p, MouseDownX, MouseDownY, e.X, e.Y)
            gr.DrawLine(p, MouseDownX, MouseDownY, MouseDownX + sy1, MouseDownY + sx1)
            gr.DrawLine(p, MouseDownX + sy1, MouseDownY + sx1, e.X + sy1, e.Y + sx1)
            gr.DrawLine(p, e.X + sy1, e.Y + sx1, e.X, e.Y)
        ElseIf DrawWhat = "Line" And DrawShape = "Rhombus" Then
            Dim sx1, sy1 As Single
            ' Same corner layout as the parallelogram but without the 1.75 factor: press (100,100)
            ' and cursor (140,100) give corners (100,90), (140,100), (140,140), (100,130).
            sx1 = (e.X - MouseDownX)
            sy1 = -1 * (e.Y - MouseDownY)

            'A B D C ABDC
            'D C A B DCAB
            gr.DrawLine(p, MouseDownX - sy1 / 4, MouseDownY - sx1 / 4, e.X, e.Y)
            gr.DrawLine(p, e.X + sy1, e.Y + sx1, e.X, e.Y)
            gr.DrawLine(p, MouseDownX + sy1 * 3 / 4, MouseDownY + sx1 * 3 / 4, e.X + sy1, e.Y + sx1)
            gr.DrawLine(p, MouseDownX - sy1 / 4, MouseDownY - sx1 / 4, MouseDownX + sy1 * 3 / 4, MouseDownY + sx1 * 3 / 4)

        ElseIf DrawWhat = "Line" And DrawShape = "Trapezoid" Then
            Dim sx1, sy1 As Single
            ' The press-side edge runs from press - offset/4 to press + 5/4 offset, which is 1.5
            ' times the cursor-side edge, so the two parallel sides differ in length: with offset
            ' (0,70) they are 105 and 70 pixels.
            sx1 = (e.X - MouseDownX) * 1.75
            sy1 = -1 * (e.Y - MouseDownY) * 1.75

            'C B D A CBDA
            'A D B C ADBC
            gr.DrawLine(p, MouseDownX - sy1 / 4, MouseDownY - sx1 / 4, e.X, e.Y)
            gr.DrawLine(p, e.X + sy1, e.Y + sx1, e.X, e.Y)
            gr.DrawLine(p, MouseDownX + sy1 * 5 / 4, MouseDownY + sx1 * 5 / 4, e.X + sy1, e.Y + sx1)
            gr.DrawLine(p, MouseDownX - sy1 / 4, MouseDownY - sx1 / 4, MouseDownX + sy1 * 5 / 4, MouseDownY + sx1 * 5 / 4)
        End If

' Reached both after the shape branches and by the GoTo from the dot preview, so the pen is
' disposed on every path.
Goahead:
        p.Dispose()
        LastMouseX = e.X
        LastMouseY = e.Y
        ' DrawBitmap now holds background plus preview; Refresh repaints the surface immediately
        ' instead of waiting for a later paint.
        DrawSurface.BackgroundImage = DrawBitmap
        DrawSurface.Refresh()
    End Sub

    ''' <summary>
    ''' Turns the finished drag into stored geometry. The left-button path depends on MouseDownX/Y,
    ''' DrawWhat, DrawShape and CurrentRadius left by the press and move handlers; the right-button
    ''' path moves existing line endpoints.
    ''' </summary>
    Private Sub DrawSurface_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DrawSurface.MouseUp
        ' The page's picture gets ContextMenu1 only if it has no menu yet, so an existing menu is
        ' kept.
        If newPic(currentPage).ContextMenu Is Nothing Then newPic(currentPage).ContextMenu = ContextMenu1
        If PointCount = 0 And Not MouseRightIsDown Then Exit Sub 'first main Point can only be connected to other points, but not the first
        ' Returns before the wait cursor is set, so there is no cursor to restore on this path.
        If ClickedSolve Then Exit Sub
        Cursor = Cursors.WaitCursor
        ' BackToDrawLine is set when a line drag's snap location equals SaveSnapLocation; the
        ' gesture is then handled in point mode and DrawWhat is set back to Line at the end.
        ' DrawEnoughCreatePoints suppresses the final AddObject when the end lands on an existing
        ' labelled point.
        Dim BackToDrawLine, DrawEnoughCreatePoints As Boolean
        DrawEnoughCreatePoints = False
        BackToDrawLine = False
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            Dim p As Point
            ' Drags that DrawBigEnough rejects create nothing, but MouseIsDown is still cleared
            ' and DrawAll still runs below.
            If DrawBigEnough(MouseDownX, MouseDownY, e.X, e.Y) Then
                'YES! do it!
                p = New Point(e.X, e.Y)

                ' Set to -1 so that the test below can only pass if NearPoint assigns a snap
                ' location during this call.
                LastSnapLocation = -1
                ' p becomes the snapped location. All vertex and radius maths below use p rather
                ' than the raw mouse position, so the stored shape can differ slightly from the
                ' preview.
                p = NearPoint(e.X, e.Y, False)

                'actually create the point.
                Dim UsedObjectState As Integer
                If SaveSnapLocation = LastSnapLocation And LastSnapLocation > -1 And DrawWhat = "Line" Then
                    'ok backtodrawline = then mouse was involved in the line and became a point. Ok to keep dragging the Line.
                    DrawWhat = "Point" 'change because there isn't a line connecting to the mouse-down location, because the mouse-down location is an existing point.
                    BackToDrawLine = True ' but we do want to change it back to line later.
                End If

                If DrawWhat = "Point" And Not BackToDrawLine Then 'just one point...
                    RollBackPoint()
                    CreatePoint(p.X, p.Y, FindLabel(p.X, p.Y), False)
                End If

                ' objPointLabel(PointCount - 1) is the newest point's label. When
                ' FindSegmentCircle returns True, nothing new is recorded and the else branch only
                ' rolls back the newest point; False records an undo state and builds the object.
                If Not FindSegmentCircle(objPointLabel(PointCount - 1), FindLabel(p.X, p.Y), BackToDrawLine) Then
                    'create new redo-undo trick
                    'SO, if AllObjectsState = 0 then nothing needs to be done till this point.
                    'But if it's e.g. 3, then ALSO, if something needs to be done, and state = 1, then state 2 - 3 get destroyed. Easy enough-pizzeasy...
                    'if state < ubound then clear everything and reset

                    UndoButton.Enabled = True
                    RedoButton.Enabled = False

                    ' UsedObjectState counts the states past the current undo position, and those
                    ' are discarded: with 5 states and UndoCount 2 it is 2, RemoveRange(3, 2)
                    ' leaves indices 0 to 2, the new clone makes 4 states and UndoCount becomes 3.
                    UsedObjectState = AllObjectsState.Count - 1 - UndoCount
                    If UsedObjectState > 0 Then
                        AllObjectsState.RemoveRange(AllObjectsState.Count - UsedObjectState, UsedObjectState) 'prevent redo.
                    End If
                    ' The clone is taken before AddObject below appends this gesture's object, so
                    ' undoing returns to the picture without it.
                    AllObjectsState.Add(AllObjects.Clone)
                    UndoCount = AllObjectsState.Count - 1
                    CheckUndoRedo()

                    If DrawWhat = "Point" And Not BackToDrawLine Then 'just one point...
                        CreatePoint(p.X, p.Y, FindLabel(p.X, p.Y), False)
                    ElseIf DrawWhat = "Circle" Then
                        ' The centre is first committed as its own Point object through
                        ' AfterPointCreate. DrawWhat then goes back to Circle and the centre is
                        ' created again as the circle's first point.
                        DrawWhat = "Point"
                        CreatePoint(MouseDownX, MouseDownY, FindLabel(MouseDownX, MouseDownY), False)
                        AfterPointCreate()
                        DrawWhat = "Circle"
                        CreatePoint(MouseDownX, MouseDownY, FindLabel(MouseDownX, MouseDownY), False)
                        ' Radius is recomputed from the snapped p rather than the preview's mouse
                        ' position. The rim point gets an empty label, and AddObject below stores
                        ' the circle with this radius.
                        CurrentRadius = CInt(Math.Sqrt((p.X - MouseDownX) ^ 2 + (p.Y - MouseDownY) ^ 2))
                        CreatePoint(p.X, p.Y, "", False)

                    ElseIf DrawWhat = "Line" Then
                        ' Each shape is walked corner by corner starting at p: a corner is created
                        ' to end a side, AfterPointCreate commits that side, and the same corner
                        ' is created again to start the next. The last CreatePoint returns to p,
                        ' and AddObject below commits the closing side. For example, the square
                        ' walks p, p+offset, press+offset, press and back to p, which gives three
                        ' AfterPointCreate sides plus one.
                        If DrawShape = "Parallelogram" Then
                            Dim x1, y1, sx1, sy1 As Single
                            ' Corners use the same formulas as the parallelogram preview, with p
                            ' in place of the mouse position.
                            sx1 = (p.X - MouseDownX) * 1.75
                            sy1 = -1 * (p.Y - MouseDownY) * 1.75
                            RollBackPoint()
                            CreatePoint(p.X, p.Y, FindLabel(p.X, p.Y), False)
                            '############################
                            '############################
                            'GO AROUND A B C D
                            'PARALLELOGRAM - first side
                            x1 = p.X + sy1 : y1 = p.Y + sx1
                            CreatePoint(x1, y1, FindLabel(x1, y1), False)
                            AfterPointCreate()
                            CreatePoint(x1, y1, FindLabel(x1, y1), False)
                            CreatePoint(MouseDownX + sy1 * 3 / 4, MouseDownY + sx1 * 3 / 4, FindLabel(MouseDownX + sy1 * 3 / 4, MouseDownY + sx1 * 3 / 4), False)
                            AfterPointCreate()
                            CreatePoint(MouseDownX + sy1 * 3 / 4, MouseDownY + sx1 * 3 / 4, FindLabel(MouseDownX + sy1 * 3 / 4, MouseDownY + sx1 * 3 / 4), False)
                            CreatePoint(MouseDownX - sy1 / 4, MouseDownY - sx1 / 4, FindLabel(MouseDownX - sy1 / 4, MouseDownY - sx1 / 4), False)
                            AfterPointCreate()
                            CreatePoint(MouseDownX - sy1 / 4, MouseDownY - sx1 / 4, FindLabel(MouseDownX - sy1 / 4, MouseDownY - sx1 / 4), False)
                            CreatePoint(p.X, p.Y, FindLabel(p.X, p.Y), False)
                        ElseIf DrawShape = "Right Triangle" Then
                            ' Sides are p→press, press→press+(sy1,sx1), and that corner back to p:
                            ' two AfterPointCreate calls plus the final AddObject give three
                            ' sides.
                            Dim sx1, sy1 As Single
                            sx1 = p.X - MouseDownX
                            sy1 = -1 * (p.Y - MouseDownY)
                            RollBackPoint()
                            CreatePoint(p.X, p.Y, FindLabel(p.X, p.Y), False)
                            CreatePoint(MouseDownX, MouseDownY, FindLabel(MouseDownX, MouseDownY), False)
                            AfterPointCreate()
                            CreatePoint(MouseDownX, MouseDownY, FindLabel(MouseDownX, MouseDownY), False)
                            CreatePoint(MouseDownX + sy1, MouseDownY + sx1, FindLabel(MouseDownX + sy1, MouseDownY + sx1), False)
                            AfterPointCreate()
                            CreatePoint(MouseDownX + sy1, MouseDownY + sx1, FindLabel(MouseDownX + sy1, MouseDownY + sx1), False)
                            CreatePoint(p.X, p.Y, FindLabel(p.X, p.Y), False)
                        ElseIf DrawShape = "Square" Then
                            Dim x3, y3, sx1, sy1 As Single
                            sx1 = (p.X - MouseDownX)
                            sy1 = -1 * (p.Y - MouseDownY)
                            RollBackPoint()
                            CreatePoint(p.X, p.Y, FindLabel(p.X, p.Y), False)

                            x3 = p.X + sy1 : y3 = p.Y + sx1
                            CreatePoint(x3, y3, FindLabel(x3, y3), False)
                            AfterPointCreate()
                            CreatePoint(x3, y3, FindLabel(x3, y3), False)
                            CreatePoint(MouseDownX + sy1, MouseDownY + sx1, FindLabel(MouseDownX + sy1, MouseDownY + sx1), False)
                            AfterPointCreate()
                            CreatePoint(MouseDownX + sy1, MouseDownY + sx1, FindLabel(MouseDownX + sy1, MouseDownY + sx1), False)
                            CreatePoint(MouseDownX, MouseDownY, FindLabel(MouseDownX, MouseDownY), False)
                            AfterPointCreate()
                            CreatePoint(MouseDownX, MouseDownY, FindLabel(MouseDownX, MouseDownY), False)
                            CreatePoint(p.X, p.Y, FindLabel(p.X, p.Y), False)
                        ElseIf DrawShape = "Rectangle" Then
                            Dim x3, y3, sx1, sy1 As Single
                            ' Walks the same corners as the square, using the 1.75 scale from the
                            ' rectangle preview.
                            sx1 = (p.X - MouseDownX) * 1.75
                            sy1 = -1 * (p.Y - MouseDownY) * 1.75
                            RollBackPoint()
                            CreatePoint(p.X, p.Y, FindLabel(p.X, p.Y), False)
                            'A B D C ABDC
                            'D C A B DCAB
                            x3 = p.X + sy1 : y3 = p.Y + sx1
                            CreatePoint(x3, y3, FindLabel(x3, y3), False)
                            AfterPointCreate()
                            CreatePoint(x3, y3, FindLabel(x3, y3), False)
                            CreatePoint(MouseDownX + sy1, MouseDownY + sx1, FindLabel(MouseDownX + sy1, MouseDownY + sx1), False)
                            AfterPointCreate()
                            CreatePoint(MouseDownX + sy1, MouseDownY + sx1, FindLabel(MouseDownX + sy1, MouseDownY + sx1), False)
                            CreatePoint(MouseDownX, MouseDownY, FindLabel(MouseDownX, MouseDownY), False)
                            AfterPointCreate()
                            CreatePoint(MouseDownX, MouseDownY, FindLabel(MouseDownX, MouseDownY), False)
                            CreatePoint(p.X, p.Y, FindLabel(p.X, p.Y), False)
                        ElseIf DrawShape = "Rhombus" Then
                            Dim sx1, sy1 As Single

                            ' Corners match the rhombus preview: p, p+(sy1,sx1), press + 3/4
                            ' offset, press - offset/4, then back to p.
                            sx1 = (p.X - MouseDownX)
                            sy1 = -1 * (p.Y - MouseDownY)
                            RollBackPoint()
                            CreatePoint(p.X, p.Y, FindLabel(p.X, p.Y), False)
                            '############################
                            '############################
                            'second Side Rhombus
                            CreatePoint(p.X + sy1, p.Y + sx1, FindLabel(p.X + sy1, p.Y + sx1), False)
                            AfterPointCreate()
                            CreatePoint(p.X + sy1, p.Y + sx1, FindLabel(p.X + sy1, p.Y + sx1), False)

                            CreatePoint(MouseDownX + sy1 * 3 / 4, MouseDownY + sx1 * 3 / 4, FindLabel(MouseDownX + sy1 * 3 / 4, MouseDownY + sx1 * 3 / 4), False)
                            AfterPointCreate()
                            CreatePoint(MouseDownX + sy1 * 3 / 4, MouseDownY + sx1 * 3 / 4, FindLabel(MouseDownX + sy1 * 3 / 4, MouseDownY + sx1 * 3 / 4), False)
                            CreatePoint(MouseDownX - sy1 / 4, MouseDownY - sx1 / 4, FindLabel(MouseDownX - sy1 / 4, MouseDownY - sx1 / 4), False)
                            AfterPointCreate()
                            CreatePoint(MouseDownX - sy1 / 4, MouseDownY - sx1 / 4, FindLabel(MouseDownX - sy1 / 4, MouseDownY - sx1 / 4), False)

                            CreatePoint(p.X, p.Y, FindLabel(p.X, p.Y), False)
                        ElseIf DrawShape = "Trapezoid" Then
                            Dim sx1, sy1 As Single

                            ' Walks p, p+offset, press + 5/4 offset, press - offset/4 and back to
                            ' p, which keeps the preview's unequal parallel sides.
                            sx1 = (p.X - MouseDownX) * 1.75
                            sy1 = -1 * (p.Y - MouseDownY) * 1.75
                            RollBackPoint()
                            CreatePoint(p.X, p.Y, FindLabel(p.X, p.Y), False)
                            '############################
                            '############################
                            'Trapezoid
                            CreatePoint(p.X + sy1, p.Y + sx1, FindLabel(p.X + sy1, p.Y + sx1), False)
                            AfterPointCreate()
                            CreatePoint(p.X + sy1, p.Y + sx1, FindLabel(p.X + sy1, p.Y + sx1), False)

                            CreatePoint(MouseDownX + sy1 * 5 / 4, MouseDownY + sx1 * 5 / 4, FindLabel(MouseDownX + sy1 * 5 / 4, MouseDownY + sx1 * 5 / 4), False)
                            AfterPointCreate()
                            CreatePoint(MouseDownX + sy1 * 5 / 4, MouseDownY + sx1 * 5 / 4, FindLabel(MouseDownX + sy1 * 5 / 4, MouseDownY + sx1 * 5 / 4), False)
                            CreatePoint(MouseDownX - sy1 / 4, MouseDownY - sx1 / 4, FindLabel(MouseDownX - sy1 / 4, MouseDownY - sx1 / 4), False)
                            AfterPointCreate()
                            CreatePoint(MouseDownX - sy1 / 4, MouseDownY - sx1 / 4, FindLabel(MouseDownX - sy1 / 4, MouseDownY - sx1 / 4), False)

                            CreatePoint(p.X, p.Y, FindLabel(p.X, p.Y), False)
                        Else
                            ' A plain line needs only its end point here; the line object itself
                            ' is added by AddObject below.
                            CreatePoint(p.X, p.Y, FindLabel(p.X, p.Y), False)
                        End If
                    Else
                        ' Handles a snapped line drag in point mode. The press location gets a new
                        ' point and a committed object only if no label exists there; otherwise
                        ' the newest entry of the three point arrays is dropped.
                        If DrawWhat = "Point" And BackToDrawLine Then
                            '#####################
                            'fix point code - if you don't change it quick enough it doesn't change.
                            Dim tempLabel As String
                            tempLabel = FindLabel(MouseDownX, MouseDownY)
                            If tempLabel = "" Then
                                CreatePoint(MouseDownX, MouseDownY, tempLabel, False)
                                AfterPointCreate()
                            Else
                                ' ReDim takes upper bounds, so after the decrement each array
                                ' keeps indices 0 through the new PointCount.
                                PointCount -= 1
                                ReDim Preserve objPoint(PointCount)
                                ReDim Preserve objPointLabel(PointCount)
                                ReDim Preserve objOnCircle(PointCount)
                            End If
                            tempLabel = FindLabel(p.X, p.Y)
                            ' An unlabelled end location gets two points there; a labelled one
                            ' sets DrawEnoughCreatePoints so that no further object is added.
                            If tempLabel = "" Then
                                CreatePoint(p.X, p.Y, tempLabel, False)
                                CreatePoint(p.X, p.Y, tempLabel, False)
                            Else
                                DrawEnoughCreatePoints = True
                            End If

                        End If
                    End If
                    ' CurrentLoc records the index of the object just added. Circles skip
                    ' CheckForIntersections and run only CheckForIntersections2.
                    If Not DrawEnoughCreatePoints Then
                        AddObject(False, "", DrawWhat, CurrentRadius, DrawShape)
                        CurrentLoc = AllObjects.Count - 1
                        If DrawWhat <> "Circle" Then CheckForIntersections()
                        CheckForIntersections2()
                    End If
                    'take snapshot
                    LastObjectState = AllObjects.Clone
                Else
                    'don' save point...
                    RollBackPoint()
                    'Use old state because no new state was made, just remove the newest point...
                End If
            End If
            ' Runs for every left-button release that got past the entry guards, including drags
            ' too small to draw.
            MouseIsDown = False
            DrawAll()
        ElseIf MouseRightIsDown Then

            ' Every Line object with an endpoint exactly at the press coordinates has that
            ' endpoint moved to the release position, so lines that share the point move together.
            ' AndAlso holds back the WithinSegment, CanMovePoint and type checks until the
            ' coordinates match.
            For lx As Integer = 0 To AllObjects.Count - 1
                For px As Integer = 0 To AllObjects(lx).Point.Length - 1
                    If (MouseDownX = AllObjects(lx).Point(px).X And MouseDownY = AllObjects(lx).Point(px).Y) AndAlso (AllObjects(lx).WithinSegment = "" And CanMovePoint(FindLabel(MouseDownX, MouseDownY)) And AllObjects(lx).Type = "Line") Then
                        Dim p As Point
                        p = New Point(e.X, e.Y)
                        CType(AllObjects(lx), clsGeom).Point(px).X = p.X
                        CType(AllObjects(lx), clsGeom).Point(px).Y = p.Y

                    End If
                Next
            Next
            MouseIsDown = False
            MouseRightIsDown = False
            DrawAll()
        End If
        ' Restores line mode after a snapped line drag was handled as a point.
        If BackToDrawLine Then DrawWhat = "Line"
        Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Returns False when any ListBox5 entry, split at " within ", has getSeg as a substring of its
    ''' left part and a non-empty right part. Otherwise it returns True, including when the list is
    ''' empty. The match is by substring, so a label contained in a longer name also counts.
    ''' </summary>
    Private Function CanMovePoint(ByVal getSeg As String) As Boolean
        CanMovePoint = True
        For i As Integer = 0 To ListBox5.Items.Count - 1
            Dim s() As String
            s = Split(ListBox5.Items(i), " within ")
            If s(0).IndexOf(getSeg) > -1 And Not s(1) = "" Then
                CanMovePoint = False
                Exit For
            End If
        Next i
    End Function

    ''' <summary>
    ''' Commits the current DrawWhat and DrawShape as an object with radius 0, then runs both
    ''' intersection checks. The release handler calls it between corner pairs so that each finished
    ''' side is stored before the next one begins.
    ''' </summary>
    Private Sub AfterPointCreate()
        AddObject(False, "", DrawWhat, 0, DrawShape)
        CheckForIntersections()
        CheckForIntersections2()
    End Sub

End Class
