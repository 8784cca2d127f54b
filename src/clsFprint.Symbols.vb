' Draws special math and layout symbols for the text renderer by dispatching on the token string
' passed to fSymbols. A token either paints lines, arcs and ellipses directly on gr with a pen
' sized for the current font, or is rebuilt into simpler text that is handed back to fControl,
' sometimes with a temporary font or a shifted Y. X advances by the symbol's measured width. On
' the normal exit Y and Font are put back to their entry values, so mostly only X carries forward,
' though some branches also move saveBottomY and bottomY. With printIt False the same measurements
' run but nothing is painted, so a layout pass and a print pass reach the same X.
Option Strict Off
Option Explicit On 
Imports algebra2Solved06.FprintDrawing
Imports System.Math
Imports System.Drawing.Drawing2D

Partial Public Class clsFprint
#Region "Draw Symbols"
    ''' <summary>
    ''' getString is either an exact keyword or a prefix keyword followed by one separator character
    ''' and a payload. The Substring offsets below skip exactly that character, so "BOLD" uses
    ''' Substring(5) and "ELEMENT" uses Substring(8). The order of the ElseIf tests matters: exact
    ''' tests such as "E" and "EPS" run before the prefix tests such as "ELEMENT", so longer
    ''' keywords are not caught by shorter ones.
    ''' </summary>
    Private Sub fSymbols(ByVal getString As String, ByVal printIt As Boolean)
        Dim xV, arcTopY As Single
        Dim pn As Pen
        ' The final restore reads saveY rather than a fresh copy. The DRAW branch rewrites saveY
        ' so that the content below a drawing stays below it after the restore.
        Dim saveY As Single = Y
        Dim saveFont As Font = Font
        ''Reset settings for this Msg element.
        If printIt Then
            ' pn exists only when printIt is True. Every pen drawing call below sits inside a
            ' printIt test, and the final Dispose checks for Nothing, so a measuring pass never
            ' touches the pen.
            gr.SmoothingMode = SmoothingMode.AntiAlias
            ' GalmevexFont gets a 2 px pen and other fonts get 1 px.
            If Font.Name = "GalmevexFont" Then
                pn = New Pen(whichBrush, 2)
            Else
                pn = New Pen(whichBrush, 1)
            End If
        End If

        If getString = "I" Then
            ' Both small glyphs use a 75% font. The saved font is put back at the end of the
            ' method, so this size change does not leak to the caller.
            Dim newfont As New Font(Font.FontFamily, CSng(Font.Size * 0.75))
            Font = newfont
            Y = Y + CSng(gr.MeasureString("o", Font).Height * 0.1)
            fControl("o", printIt, False)
            ' Stepping X back by 35% of a dash width after the first "o" makes the second "o"
            ' overlap it. The total advance is therefore less than two full glyphs.
            X = X - CSng(gr.MeasureString("-", Font).Width * 0.35)
            fControl("o", printIt, False)
        ElseIf getString = "T" Then
            fControl("0", printIt, False)
            ' xV keeps the X reached after the "0". Restoring it after the dash means the overlaid
            ' dash adds no width, and the token advances exactly like a plain "0".
            xV = X

            ' The back-step and the raise are per-font fractions of the dash width and the zero
            ' height, so the dash lands across the zero. GalmevexFont moves only left, Arial moves
            ' up 9%, and other fonts move up 21%.
            If Font.Name = "GalmevexFont" Then
                X = X - CSng(gr.MeasureString("-", Font).Width * 0.77)
            ElseIf Font.Name = "Arial" Then
                Y = Y - CSng(gr.MeasureString("0", Font).Height * 0.09)
                X = X - CSng(gr.MeasureString("-", Font).Width * 0.9)
            Else
                Y = Y - CSng(gr.MeasureString("0", Font).Height * 0.21)
                X = X - CSng(gr.MeasureString("-", Font).Width * 0.92)
                ' For fonts other than GalmevexFont and Arial, the dash is enlarged by 1.2 to span
                ' the 0.
                Dim newfont2 As New Font(Font.Name, CSng(Font.Size * 1.2))
                Font = newfont2
            End If
            fControl("-", printIt, False)
            X = xV
        ElseIf getString = "U" Or getString = "X" Then
            'Makes a union or an intersection symbol.--------------------------------------------------------------------------------------------------------------
            X = X + (gr.MeasureString("U", Font).Width / 1.8)
            If Font.Name = "GalmevexFont" Then
                ' arcTopY is the top of the arc's bounding box, which is half a "U" high and half
                ' a "U" wide. For example, with a "U" measuring 18 by 24 in a non-Galmevex font, X
                ' moves 10, arcTopY is Y+6, the box is 9 by 12, and its centre row is Y+12.
                arcTopY = Y + (gr.MeasureString("U", Font).Height / 12)
            Else
                arcTopY = Y + (gr.MeasureString("U", Font).Height / 4)
            End If
            If printIt Then
                If getString = "U" Then
                    ' GDI+ angles run clockwise from the positive x axis, so a sweep from 0 to 180
                    ' is the lower half of the ellipse. The two lines rise from the box's centre
                    ' row up to arcTopY at the left and right edges. In the 18-by-24 example they
                    ' run from Y+12 to Y+6.
                    gr.DrawArc(pn, X, arcTopY, gr.MeasureString("U", Font).Width / 2, gr.MeasureString("U", Font).Height / 2, 0, 180)
                    gr.DrawLine(pn, X, arcTopY + (gr.MeasureString("U", Font).Height / 4), X, ((arcTopY + gr.MeasureString("U", Font).Height / 4) - (gr.MeasureString("U", Font).Height / 4)))
                    gr.DrawLine(pn, X + (gr.MeasureString("U", Font).Width / 2), arcTopY + (gr.MeasureString("U", Font).Height / 4), X + (gr.MeasureString("U", Font).Width / 2), ((arcTopY + gr.MeasureString("U", Font).Height / 4) - (gr.MeasureString("U", Font).Height / 4)))
                Else
                    ' Starting at 180 gives the upper half of the ellipse. The side lines go down
                    ' from the centre row to the bottom of the box, arcTopY plus half a "U"
                    ' height, which makes the mirror image of the union.
                    gr.DrawArc(pn, X, arcTopY, gr.MeasureString("U", Font).Width / 2, gr.MeasureString("U", Font).Height / 2, 180, 180)
                    gr.DrawLine(pn, X, arcTopY + (gr.MeasureString("U", Font).Height / 4), X, ((arcTopY + gr.MeasureString("U", Font).Height / 4) + (gr.MeasureString("U", Font).Height / 4)))
                    gr.DrawLine(pn, X + (gr.MeasureString("U", Font).Width / 2), arcTopY + (gr.MeasureString("U", Font).Height / 4), X + (gr.MeasureString("U", Font).Width / 2), arcTopY + (gr.MeasureString("U", Font).Height / 4) + (gr.MeasureString("U", Font).Height / 4))
                End If
            End If
            X = X + gr.MeasureString("U", Font).Width
        ElseIf getString = "TRI" Then
            'Makes a triangle.--------------------------------------------------------------------------------------------------------------
            X = X + (gr.MeasureString("_", Font).Width / 5)
            If printIt Then
                If Font.Name = "GalmevexFont" Then
                    ' GalmevexFont places the triangle higher, from h/20 down to h/1.7. Other
                    ' fonts use h/5 down to h/1.4.
                    gr.DrawLine(pn, X + (gr.MeasureString("_", Font).Width / 2), Y + gr.MeasureString("|", Font).Height / 20, X, Y + (gr.MeasureString("|", Font).Height / 1.7))
                    gr.DrawLine(pn, X + (gr.MeasureString("_", Font).Width / 2), Y + gr.MeasureString("|", Font).Height / 20, X + gr.MeasureString("_", Font).Width, Y + (gr.MeasureString("|", Font).Height / 1.7))
                    gr.DrawLine(pn, X, Y + gr.MeasureString("|", Font).Height / 1.7, X + gr.MeasureString("_", Font).Width, Y + (gr.MeasureString("|", Font).Height / 1.7))
                Else
                    gr.DrawLine(pn, X + (gr.MeasureString("_", Font).Width / 2), Y + gr.MeasureString("|", Font).Height / 5, X, Y + (gr.MeasureString("|", Font).Height / 1.4))
                    gr.DrawLine(pn, X + (gr.MeasureString("_", Font).Width / 2), Y + gr.MeasureString("|", Font).Height / 5, X + gr.MeasureString("_", Font).Width, Y + (gr.MeasureString("|", Font).Height / 1.4))
                    gr.DrawLine(pn, X, Y + gr.MeasureString("|", Font).Height / 1.4, X + gr.MeasureString("_", Font).Width, Y + (gr.MeasureString("|", Font).Height / 1.4))
                End If
            End If
            X = X + gr.MeasureString("_", Font).Width
        ElseIf getString = "PARA" Then
            'Makes two parallel vertical lines.--------------------------------------------------------------------------------------------------------------
            X = X + (gr.MeasureString("_", Font).Width / 1.5)
            If printIt Then
                If Font.Name = "GalmevexFont" Then
                    gr.DrawLine(pn, X, Y - (gr.MeasureString("|", Font).Height / 10), X, Y + (gr.MeasureString("|", Font).Height / 1.35))
                    gr.DrawLine(pn, X + (gr.MeasureString("_", Font).Width / 2), Y - (gr.MeasureString("|", Font).Height / 10), X + (gr.MeasureString("_", Font).Width / 2), Y + (gr.MeasureString("|", Font).Height / 1.35))
                Else
                    gr.DrawLine(pn, X, Y + (gr.MeasureString("|", Font).Height / 10), X, Y + (gr.MeasureString("|", Font).Height / 1.2))
                    gr.DrawLine(pn, X + (gr.MeasureString("_", Font).Width / 2), Y + (gr.MeasureString("|", Font).Height / 10), X + (gr.MeasureString("_", Font).Width / 2), Y + (gr.MeasureString("|", Font).Height / 1.2))
                End If
            End If
            X = X + gr.MeasureString("_", Font).Width
        ElseIf getString = "PERP" Then
            'Makes a perpendicular symbol.--------------------------------------------------------------------------------------------------------------
            X = X + (gr.MeasureString("_", Font).Width / 1.5)
            If printIt Then
                If Font.Name = "GalmevexFont" Then
                    ' The base runs from X - w/6 to X + w/1.5, so its midpoint is (-1/6 + 2/3)/2 =
                    ' 1/4 of w. That equals the stem's offset, which keeps the stem centred on the
                    ' base.
                    gr.DrawLine(pn, X + (gr.MeasureString("_", Font).Width / 4), Y, X + (gr.MeasureString("_", Font).Width / 4), Y + (gr.MeasureString("|", Font).Height / 1.6))
                    gr.DrawLine(pn, X - (gr.MeasureString("_", Font).Width / 6), Y + (gr.MeasureString("|", Font).Height / 1.6), X + (gr.MeasureString("_", Font).Width / 1.5), Y + (gr.MeasureString("|", Font).Height / 1.6))
                Else
                    gr.DrawLine(pn, X + (gr.MeasureString("_", Font).Width / 4), Y + (gr.MeasureString("|", Font).Height / 5), X + (gr.MeasureString("_", Font).Width / 4), Y + (gr.MeasureString("|", Font).Height / 1.35))
                    gr.DrawLine(pn, X - (gr.MeasureString("_", Font).Width / 6), Y + (gr.MeasureString("|", Font).Height / 1.35), X + (gr.MeasureString("_", Font).Width / 1.5), Y + (gr.MeasureString("|", Font).Height / 1.35))
                End If
            End If
            X = X + gr.MeasureString("_", Font).Width
        ElseIf getString = "SIM" Then
            ' The drop of a fifth of the tilde height is measured in the caller's font, before the
            ' switch to bold Microsoft Sans Serif. GalmevexFont skips the drop.
            If Font.Name <> "GalmevexFont" Then Y = Y + (gr.MeasureString("~", Font).Height / 5)
            Font = New Font("Microsoft Sans Serif", Font.Size, FontStyle.Bold)
            fControl("~", printIt, False)
            ' Y goes back before returning so the lowered tilde does not shift later text. X keeps
            ' the advance produced by fControl.
            Y = saveY
        ElseIf getString = "APPR" Then
            If Font.Name <> "GalmevexFont" Then
                Y = Y + (gr.MeasureString("~", Font).Height / 7)
                ' Non-Galmevex fonts get a regular-weight tilde lowered by a seventh of its
                ' height, while GalmevexFont gets a bold one at Y. Both tildes of the pair use
                ' whichever font is chosen here.
                Font = New Font("Microsoft Sans Serif", Font.Size)
            Else
                Font = New Font("Microsoft Sans Serif", Font.Size, FontStyle.Bold)
            End If
            ' The second tilde restarts at xV and sits a fifth of a tilde height lower. The pair
            ' therefore advances X by one tilde width, not two.
            xV = X
            fControl("~", printIt, False)
            Y = Y + (gr.MeasureString("~", Font).Height / 5)
            X = xV
            fControl("~", printIt, False)
            Y = saveY
        ElseIf getString = "CIRC" Then
            ''The Op: Circle with a line in it.--------------------------------------------------------------------------------------------------------------
            X = X + (gr.MeasureString("_", Font).Width / 4)
            If printIt Then
                If Font.Name = "GalmevexFont" Then
                    gr.DrawEllipse(pn, X, Y + (gr.MeasureString("|", Font).Height / 20), gr.MeasureString("_", Font).Width / 1.1, gr.MeasureString("_", Font).Height / 1.7)
                    ' The second stroke is a one-pixel diagonal segment. It is placed at half of
                    ' w/1.2 across and half of h/1.8 down from the ellipse's top-left corner, so
                    ' it sits inside the ellipse.
                    gr.DrawLine(pn, X + (gr.MeasureString("_", Font).Width / 1.2) / 2, Y + (gr.MeasureString("|", Font).Height / 20) + (gr.MeasureString("_", Font).Height / 1.8) / 2, X + (gr.MeasureString("_", Font).Width / 1.2) / 2 + 1, Y + (gr.MeasureString("|", Font).Height / 20) + (gr.MeasureString("_", Font).Height / 1.8) / 2 + 1)
                Else
                    gr.DrawEllipse(pn, X, Y + (gr.MeasureString("|", Font).Height / 6), gr.MeasureString("_", Font).Width / 1.1, gr.MeasureString("_", Font).Height / 1.7)
                    gr.DrawLine(pn, X + (gr.MeasureString("_", Font).Width / 1.2) / 2, Y + (gr.MeasureString("|", Font).Height / 6) + (gr.MeasureString("_", Font).Height / 1.8) / 2, X + (gr.MeasureString("_", Font).Width / 1.2) / 2 + 1, Y + (gr.MeasureString("|", Font).Height / 6) + (gr.MeasureString("_", Font).Height / 1.8) / 2 + 1)
                End If
            End If
            X = X + gr.MeasureString("_", Font).Width / 1.05
        ElseIf getString.StartsWith("PROOF") Then
            ' The token splits on ";;" into "PROOF", the statement text and the reason text.
            ' Either of the last two may be missing, and each is wrapped separately on either side
            ' of a fixed divider at x = 350.
            Dim yS As String() = Split(getString, ";;")
            Dim newY, scdXAxis As Single
            Dim dumY As Single
            Dim indx As Integer
            Dim theRemainderString As String
            Dim fAnXAxis As Single
            Dim pInput As ArrayList

            '//yS(0) = PROOF
            fAnXAxis = 350
            If yS.Length > 1 Then
                If yS(1) = "Statement" Then
                    If printIt Then
                        ' When the statement is the literal header "Statement", a rule is drawn
                        ' 1.5 line heights below Y from the current X to x = 700, which is twice
                        ' the divider position. The header then starts at x = 130.
                        newY = CSng(gr.MeasureString("|", Font).Height * 1.5)
                        Using headerPen As New Pen(whichBrush, 1)
                            gr.DrawLine(headerPen, X, Y + newY, fAnXAxis * 2, Y + newY)
                        End Using
                    End If
                    X = fAnXAxis - 220
                End If
                pInput = New ArrayList
                theRemainderString = ""
                ' The text is wrapped greedily on single spaces. Each candidate line, with the
                ' next word added, is measured after CleanProofString. If it would exceed 350 -
                ' 1.5·X, for example 155 when X is 130, the words gathered so far become a line. A
                ' first word that is already too wide is preceded by an empty entry, because the
                ' flush happens before the word is added.
                For indx = 0 To yS(1).Split(" ").Length - 1
                    dumY = gr.MeasureString(CleanProofString(theRemainderString & yS(1).Split(" ")(indx)), Font).Width
                    If dumY > fAnXAxis - (X * 1.5) Then
                        pInput.Add(theRemainderString.Trim())
                        theRemainderString = ""
                    End If
                    theRemainderString = theRemainderString & yS(1).Split(" ")(indx) & " "
                Next
                If theRemainderString <> "" Then pInput.Add(theRemainderString.Trim())

                ' Every wrapped line restarts at scdXAxis and moves down one bar height. No step
                ' is taken after the last line, so Y is left on that line until it is reset to
                ' saveY for the reason column.
                scdXAxis = X
                For indx = 0 To pInput.Count - 1
                    fControl(pInput(indx), printIt, False)
                    If indx <> pInput.Count - 1 Then
                        Y = Y + gr.MeasureString("|", Font).Height
                        X = scdXAxis
                    End If
                Next
                Y = saveY
            End If

            If printIt Then
                Using dividerPen As New Pen(whichBrush, 1)
                    ' The column divider is always three bar heights tall, whatever number of
                    ' lines the statement or reason wraps to.
                    gr.DrawLine(dividerPen, fAnXAxis, Y, fAnXAxis, Y + gr.MeasureString("|", Font).Height * 3)
                End Using
            End If
            If yS.Length > 2 Then
                If yS(2) = "Reason" Then
                    ' The reason column starts at 470 for the "Reason" header and at 360
                    ' otherwise. Its width limit is 700 - X + 25, for example 365 at X = 360.
                    X = fAnXAxis + 120
                Else
                    X = fAnXAxis + 10
                End If

                pInput = New ArrayList
                theRemainderString = ""
                For indx = 0 To yS(2).Split(" ").Length - 1
                    dumY = gr.MeasureString(CleanProofString(theRemainderString & yS(2).Split(" ")(indx)), Font).Width
                    If dumY > (fAnXAxis * 2) - X + 25 Then
                        pInput.Add(theRemainderString.Trim())
                        theRemainderString = ""
                    End If
                    theRemainderString = theRemainderString & yS(2).Split(" ")(indx) & " "
                Next
                If theRemainderString <> "" Then pInput.Add(theRemainderString.Trim())

                scdXAxis = X
                For indx = 0 To pInput.Count - 1
                    fControl(pInput(indx), printIt, False)
                    If indx <> pInput.Count - 1 Then
                        Y = Y + gr.MeasureString("|", Font).Height
                        X = scdXAxis
                    End If
                Next
                ' This branch returns straight after disposing the pen. The closing restore of Y
                ' and Font is not reached, so Y stays on the last reason line.
                If pn IsNot Nothing Then pn.Dispose()
                Return
            End If
        Else
            ' VB's And evaluates both sides, but without printIt the whole test is false and no
            ' later branch matches a "DRAW" token. A measuring pass therefore does nothing for it.
            If getString.StartsWith("DRAW") And printIt Then
                xV = X
                Dim yS As String = getString.Substring(5)
                ' The payload splits on "<<SEP>>" and needs at least two pieces. Pieces 0 to
                ' Length-3 are drawing commands, and piece Length-2 goes to fLoadGiven.
                Dim zA As String() = Split(yS, "<<SEP>>")
                ' LowestY starts at the current Y before the drawing strings are loaded and drawn.
                ' The text that follows is placed 1.5 bar heights below whatever LowestY holds
                ' after fDrawAll.
                LowestY = CInt(Y)
                For indx As Integer = 0 To zA.Length - 3
                    fLoadDrawString(zA(indx))
                Next
                gr.SmoothingMode = SmoothingMode.AntiAlias
                fDrawAll()
                gr.SmoothingMode = SmoothingMode.None
                Y = LowestY + gr.MeasureString("|", Font).Height * 1.5
                ' All four vertical markers, including the local saveY, are synchronised. The
                ' final Y = saveY then keeps the new position instead of jumping back above the
                ' drawing.
                currentY = Y : saveY = Y : saveBottomY = Y : bottomY = Y
                fLoadGiven(zA(zA.Length - 2), printIt)
                Y = Y + gr.MeasureString("|", Font).Height * 1
                currentY = Y : saveY = Y : saveBottomY = Y : bottomY = Y
                X = xV
                ' AllObjects is emptied so the next DRAW token starts with no objects left from
                ' this one.
                AllObjects.Clear()
            ElseIf getString = "{" Or getString = "}" Then
                If Font.Name = "GalmevexFont" Then
                    Font = New Font("Microsoft Sans Serif", Font.Size, FontStyle.Bold)
                    ' Braces are redrawn in Microsoft Sans Serif. For GalmevexFont the raise of
                    ' 20% is measured after switching to bold. Other fonts are raised 5% measured
                    ' in their own font, then switched to regular weight.
                    Y = Y - (gr.MeasureString(getString, Font).Height * 0.2)
                Else
                    Y = Y - (gr.MeasureString(getString, Font).Height * 0.05)
                    Font = New Font("Microsoft Sans Serif", Font.Size)
                End If

                If printIt Then gr.DrawString(getString, Font, whichBrush, X, Y)
                ' Advancing only 75% of the brace width lets the next character tuck in close to
                ' the brace.
                X = X + (gr.MeasureString(getString, Font).Width * 0.75)
            ElseIf getString.StartsWith("BOLD") Then
                Dim yS As String = getString.Substring(5)
                ' The bold font lasts only for this nested fControl call, because the saved font
                ' is restored at the end of the method.
                Font = New Font(Font, FontStyle.Bold)
                fControl(yS, printIt, False)
            ElseIf getString.StartsWith("ITAL") Then
                Dim yS As String = getString.Substring(5)
                Font = New Font(Font, FontStyle.Italic)
                fControl(yS, printIt, False)
            ElseIf getString.StartsWith("SET") Then
                'Places a large bracket around value of SET.--------------------------------------------------------------------------------------------------------------
                If getString.IndexOf("|<p>") > -1 And printIt Then InBracket = True
                Dim yS As String = getString.Substring(4)
                ' startBracket is fixed before the content is drawn, at 1.2 brace widths past the
                ' starting X. The content is padded with three spaces on each side to leave room
                ' for the brackets.
                Dim startBracket As Single = X + (CSng(gr.MeasureString("{", Font).Width) * 1.2)
                topY = Y
                fControl("   " & yS & "   ", printIt, False)
                Dim stopX As Single = X
                Dim showTopY As Single = topY - (CSng(gr.MeasureString("{", Font).Height) * 0.3)
                ' stopY relies on saveBottomY as it stands after the content was drawn. Content
                ' that grew downward therefore stretches the bracket, while showTopY sits 0.3
                ' brace heights above the top.
                Dim stopY As Single = saveBottomY - (CSng(gr.MeasureString("{", Font).Height) * 0.2)
                ''Sometimes a table is bigger than the starting bracket.
                If gr.MeasureString(getString, Font).Height > (stopY - showTopY) Then
                    ''Draw simple bracket "{}" on each side of the table.
                    Dim saveX As Single = X
                    ' The opening brace goes back near the original start (startBracket minus one
                    ' brace width, i.e. 0.2 widths past it). The closing brace is pulled back half
                    ' a width from the end of the content, and X finally moves forward a tenth of
                    ' a width.
                    X = startBracket - gr.MeasureString("{", Font).Width
                    fControl("<Z>{<z>", printIt, False)
                    X = saveX
                    X = X - (gr.MeasureString("}", Font).Width * 0.5)
                    fControl("<Z>}<z>", printIt, False)
                    X = X + (gr.MeasureString("}", Font).Width * 0.1)
                Else
                    If printIt Then
                        gr.SmoothingMode = SmoothingMode.AntiAlias
                        ' Pass 0 draws the left bracket, with its vertical at startBracket - 0.7w
                        ' and its point further left at startBracket - 0.9w. Pass 1 negates those
                        ' offsets so the right bracket points right, with the arcs in the mirrored
                        ' quadrants: 270 and 0 degrees instead of 180 and 90.
                        For teeth As Integer = 0 To 1
                            Dim startAngle, active As Single
                            startAngle = 180
                            active = 90
                            Dim baseToMid As Single = gr.MeasureString("{", Font).Width * 0.7
                            Dim baseToPoint As Single = CSng(gr.MeasureString("{", Font).Width * 0.9)
                            Dim pointToBase As Single = baseToMid
                            If teeth = 1 Then
                                ' For the right bracket the anchor is stopX minus one brace width,
                                ' because startBracket was set to stopX at the end of pass 0.
                                ' pointToBase picks a per-font horizontal position for the right
                                ' bracket's arcs.
                                startBracket = startBracket - CSng(gr.MeasureString("{", Font).Width)
                                startAngle = 270 : active = 0
                                baseToMid = baseToMid * -1 : baseToPoint = baseToPoint * -1
                                If Font.Name = "GalmevexFont" Then
                                    pointToBase = CSng(gr.MeasureString("{", Font).Width * 0.1)
                                Else
                                    pointToBase = CSng(gr.MeasureString("{", Font).Width * 0.4)
                                End If
                            End If

                            '//The Concave area on both sides of the bracket.
                            gr.DrawArc(pn, startBracket - pointToBase, (showTopY + CSng(gr.MeasureString(getString, Font).Height * 0.5)) - (CSng(Font.Size * 2) / 2), Font.Size, CSng(Font.Size * 2), startAngle, 90)

                            'Finds the middle of the bracket.
                            Dim middleY As Single = ((showTopY + (gr.MeasureString(getString, Font).Height * 0.5)) + stopY + (gr.MeasureString(getString, Font).Height * 0.4)) / 2

                            '//Draws a line from the top to the middle.
                            gr.DrawLine(pn, startBracket - baseToMid, showTopY + CSng(gr.MeasureString(getString, Font).Height * 0.5), startBracket - baseToMid, middleY - (Font.Size / 4))
                            '//Draws a line from the middle to the point.
                            gr.DrawLine(pn, startBracket - baseToMid, middleY - (Font.Size / 4), startBracket - baseToPoint, middleY)
                            '//Draws a line from the point to the bottom.
                            gr.DrawLine(pn, startBracket - baseToPoint, middleY, startBracket - baseToMid, middleY + (Font.Size / 4))
                            '//Draws a line from the bottom to the median of the bottom arc.
                            gr.DrawLine(pn, startBracket - baseToMid, middleY + (Font.Size / 4), startBracket - baseToMid, stopY + CSng(gr.MeasureString(getString, Font).Height * 0.4))
                            '//Draws the arc on the bottom.
                            gr.DrawArc(pn, startBracket - pointToBase, stopY + (CSng(gr.MeasureString(getString, Font).Height * 0.4)) - (CSng(Font.Size * 2) / 2), Font.Size, CSng(Font.Size * 2), active, 90)

                            ' Setting the anchor to stopX here is what positions the second pass.
                            ' The assignment in pass 1 has no later use.
                            startBracket = stopX
                        Next
                        gr.SmoothingMode = SmoothingMode.None
                    End If
                End If
            ElseIf getString.StartsWith("ISET") Then
                '/Allows a simple {} to be placed around a master SET.
                '/See: "SET" for details on how to use.
                If getString.IndexOf("|<p>") > -1 And printIt Then InBracket = True
                Dim yS As String = getString.Substring(5)
                ' The payload is rebuilt as a SET token inside the same <Z>…<z> markers that the
                ' plain-brace path sends to fControl, so the SET branch does the bracket drawing.
                fControl("<<Z>SET," & yS & "<z>>", printIt, False)
            ElseIf getString = "E" Then
                'Makes a wider epsilon.--------------------------------------------------------------------------------------------------------------
                X = X + (gr.MeasureString(getString, Font).Width * 0.4)
                Dim xPt As Single = X
                Dim lne As Single = CSng(xPt + (gr.MeasureString(getString, Font).Height * 0.5) / 2)
                Dim sml As Single = CSng(lne + (gr.MeasureString(getString, Font).Width * 0.5) / 2)
                Dim yPt As Single = Y
                If Font.Name = "GalmevexFont" Then yPt = CSng(Y + (gr.MeasureString(getString, Font).Height * 0.1)) Else yPt = CSng(Y + (gr.MeasureString(getString, Font).Height * 0.25))
                Dim yZ As Single = CSng(yPt + (gr.MeasureString(getString, Font).Height * 0.5))
                If printIt Then
                    gr.DrawArc(pn, xPt, yPt, CSng(gr.MeasureString(getString, Font).Height * 0.5), CSng(gr.MeasureString(getString, Font).Height * 0.5), 90, 180)
                    gr.DrawLine(pn, lne, yPt, sml, yPt)
                    gr.DrawLine(pn, lne, yZ, sml, yZ)
                    gr.DrawLine(pn, xPt, (yPt + yZ) / 2, sml, (yPt + yZ) / 2)
                End If
                ' The advance totals 0.4 + 0.85 = 1.25 widths of "E", which is wider than the
                ' letter itself.
                X = X + gr.MeasureString(getString, Font).Width * 0.85
            ElseIf getString = "R" Then
                'Makes a larger, bold R.--------------------------------------------------------------------------------------------------------------
                Font = New Font(Font.Name, Font.Size + 3, FontStyle.Bold)
                If Font.Name = "GalmevexFont" Then Y = Y - CSng(gr.MeasureString(getString, Font).Height * 0.12) Else Y = Y - CSng(gr.MeasureString(getString, Font).Height * 0.08)
                fControl("R", printIt, False)
            ElseIf getString = "EPS" Then
                'Makes a stacked epsilon from two arcs.--------------------------------------------------------------------------------------------------------------
                X = X + CSng(gr.MeasureString("E", Font).Width * 0.3)
                Dim xPt As Single = X
                Dim lne As Single = CSng(xPt + (gr.MeasureString("E", Font).Height * 0.5) / 2)
                Dim sml As Single = CSng(lne + (gr.MeasureString("E", Font).Width * 0.5) / 3)
                Dim yPt As Single = Y
                If Font.Name <> "GalmevexFont" Then yPt = CSng(Y + (gr.MeasureString("E", Font).Height * 0.15))
                Dim yZ As Single = CSng(yPt + (gr.MeasureString("E", Font).Height * 0.3))
                Dim yC As Single = CSng(yZ + (gr.MeasureString("E", Font).Height * 0.3))
                If printIt Then
                    gr.DrawArc(pn, xPt, yPt, CSng(gr.MeasureString("E", Font).Height * 0.5), CSng(gr.MeasureString("E", Font).Height * 0.3), 90, 180)
                    gr.DrawLine(pn, lne, yPt, sml, yPt)
                    gr.DrawLine(pn, lne, yZ, sml, yZ)

                    gr.DrawArc(pn, xPt, yZ, CSng(gr.MeasureString("E", Font).Height * 0.5), CSng(gr.MeasureString("E", Font).Height * 0.3), 90, 180)
                    gr.DrawLine(pn, lne, yC, sml, yC)
                End If
                X = X + gr.MeasureString("E", Font).Width * 0.55
            ElseIf getString = "L" Then
                'Makes a pilcrow.--------------------------------------------------------------------------------------------------------------
                X = X + gr.MeasureString("E", Font).Width * 0.6

                ' Antialiasing is switched on even when not printing, and this branch does not
                ' switch it back off.
                gr.SmoothingMode = SmoothingMode.AntiAlias
                If printIt Then
                    ' Y is lowered only while printing, so the curve's reference line moves 1.2
                    ' heights down (plus 0.15 for non-Galmevex fonts). The drawing offsets then
                    ' subtract from that line, and Y is restored to saveY afterwards.
                    Y = Y + gr.MeasureString(getString, Font).Height * 1.2
                    If Font.Name <> "GalmevexFont" Then Y = Y + gr.MeasureString(getString, Font).Height * 0.15
                    gr.DrawBezier(pn, X, Y - gr.MeasureString(getString, Font).Height, X - gr.MeasureString(".", Font).Width * 0.15, Y - (gr.MeasureString(getString, Font).Height * 1.2), X - gr.MeasureString(".", Font).Width * 0.4, Y - (gr.MeasureString(getString, Font).Height * 1.2), X - gr.MeasureString(".", Font).Width * 0.5, Y - (gr.MeasureString(getString, Font).Height * 1.2))
                    gr.DrawLine(pn, X, Y - gr.MeasureString(getString, Font).Height, X + (gr.MeasureString(".", Font).Width * 0.5), Y - (gr.MeasureString(getString, Font).Height * 0.6))
                    gr.DrawLine(pn, X - gr.MeasureString(".", Font).Width * 0.5, Y - (gr.MeasureString(getString, Font).Height * 0.6), X + (gr.MeasureString(".", Font).Width * 0.05), Y - gr.MeasureString(getString, Font).Height)
                End If
                ' The advance is 0.6 + 0.35 = 0.95 widths of "E", whether or not anything was
                ' drawn.
                X = X + gr.MeasureString("E", Font).Width * 0.35
            ElseIf getString.StartsWith("ELEMENT") Then
                'Makes a periodic table style entry from the value of ELEMENT.--------------------------------------------------------------------------------------------------------
                Dim yS As String = getString.Substring(8)
                ' The comma-separated fields are filled in order: atomic number, symbol, name,
                ' mass. Each is centred in a square five "E" widths across, with a leader line
                ' running past the square's right side to a caption.
                Dim zA As String() = Split(yS, ",")
                Dim charWidth As Single = gr.MeasureString("E", Font).Width
                Dim xSquare As Single = charWidth * 5

                X = X + (charWidth * 0.4)
                If printIt Then gr.DrawRectangle(pn, X, Y, xSquare, xSquare)
                Dim maxX As Single = X + xSquare + (charWidth * 0.2)
                ' yDeep is the square's bottom less 0.6 character widths, and it becomes the new
                ' bottom marker when printing. i keeps the square's left edge for centring each
                ' field.
                Dim yDeep As Single = Y + xSquare - (charWidth * 0.6), xDeep As Single = 0, i As Single = X
                Dim getSize As Single = Font.Size
                Dim beginFont As Font = Font, type As String = ""
                For indx As Integer = 0 To zA.Length - 1
                    If indx = 0 Then
                        Font = New Font(Font.Name, CSng(getSize * 0.75))
                        ' Y steps accumulate down the square by 0.2, 0.75, 1.65 and 0.65 line
                        ' heights of the starting font. Fields after the fourth get no step, keep
                        ' the 75% font and repeat the last caption.
                        Y = Y + (gr.MeasureString(getString, beginFont).Height * 0.2)
                        type = "Atomic Number"
                    ElseIf indx = 1 Then
                        Font = New Font(Font.Name, CSng(getSize * 2))
                        Y = Y + (gr.MeasureString(getString, beginFont).Height * 0.75)
                        type = "Element Symbol"
                    ElseIf indx = 2 Then
                        Font = New Font(Font.Name, CSng(getSize * 0.75))
                        ' The name field shrinks from 75% to 60% of the starting size when it is
                        ' wider than the square.
                        If gr.MeasureString(zA(indx), Font).Width > xSquare Then Font = New Font(Font.Name, CSng(getSize * 0.6))
                        Y = Y + (gr.MeasureString(getString, beginFont).Height * 1.65)
                        type = "Element Name"
                    ElseIf indx = 3 Then
                        Font = New Font(Font.Name, CSng(getSize * 0.75))
                        Y = Y + (gr.MeasureString(getString, beginFont).Height * 0.65)
                        type = "Average Atomic Mass"
                    End If

                    X = i + (xSquare / 2) - (gr.MeasureString(zA(indx), Font).Width / 2)
                    fControl(zA(indx), printIt, False)
                    Dim baseY As Single = Y + (gr.MeasureString(zA(indx), Font).Height * 0.35)
                    If printIt Then gr.DrawLine(pn, X + charWidth / 3, baseY, maxX + charWidth / 3, baseY)

                    Font = New Font(Font.Name, CSng(getSize * 0.75))
                    ' Captions are always drawn at 75% of the starting size, to the right of maxX,
                    ' at a y scaled from the leader's baseY.
                    If printIt Then gr.DrawString(type, Font, whichBrush, maxX + (charWidth / 2), baseY * 0.97)
                    ' X ends just past the widest label, because xDeep keeps the largest end seen.
                    xDeep = Max(xDeep, maxX + gr.MeasureString(type, Font).Width * 1.02)
                Next
                X = xDeep
                If printIt Then
                    saveBottomY = yDeep
                    bottomY = yDeep
                End If
            ElseIf getString.StartsWith("mu") Then
                ' The stroke is drawn first and then the "u" from the same start. Only the "u"
                ' sets the final X, because X is reset to x2 between the two.
                Dim x2 As Single = X, y2 As Single = Y

                If Font.Name = "GalmevexFont" Then
                    Y = Y + (gr.MeasureString("|", Font).Height * 0.15)
                    fControl("|", printIt, False)
                Else
                    Y = Y + (gr.MeasureString("l", Font).Height * 0.2)
                    fControl("l", printIt, False)
                End If
                X = x2 : Y = y2
                fControl("u", printIt, False)
            ElseIf getString.StartsWith("sigma") Then
                Dim x2 As Single = X, y2 As Single = Y
                ' The dash is raised and shifted right by font-specific fractions of an "o" to sit
                ' over it. Restoring x2 before drawing the "o" makes the "o" set the advance.
                If Font.Name = "GalmevexFont" Then
                    Y = Y - (gr.MeasureString("o", Font).Height * 0.1)
                    X = X + (gr.MeasureString("o", Font).Width * 0.28)
                Else
                    Y = Y - (gr.MeasureString("o", Font).Height * 0.18)
                    X = X + (gr.MeasureString("o", Font).Width * 0.42)
                End If
                fControl("-", printIt, False)
                X = x2 : Y = y2
                fControl("o", printIt, False)
            ElseIf getString.StartsWith("alpha") Then
                ' The small left-facing half circle starts where the "o" ended. Its diameter is a
                ' quarter of the "o" height, and X then moves a further fifth of an "o" width.
                fControl("o", printIt, False)

                If printIt Then
                    If Font.Name = "GalmevexFont" Then
                        gr.DrawArc(pn, X, Y + (gr.MeasureString("o", Font).Height * 0.32), gr.MeasureString("o", Font).Height * 0.25, gr.MeasureString("o", Font).Height * 0.25, 90, 180)
                    Else
                        gr.DrawArc(pn, X, Y + (gr.MeasureString("o", Font).Height * 0.45), gr.MeasureString("o", Font).Height * 0.25, gr.MeasureString("o", Font).Height * 0.25, 90, 180)
                    End If
                End If
                X = X + (gr.MeasureString("o", Font).Width * 0.2)
            ElseIf getString.StartsWith("table") Then
                'Makes a "table" with the information from the "table" tag value.--------------------------------------------------------------------------------------------------------------
                getString = getString.Replace(",:", ",<C>?<c>:").Replace(":,", ":<C>?<c>,")
                If getString.IndexOf("|<p>") > -1 And printIt Then InMatrix = True
                Dim charWidth As Single = gr.MeasureString("E", Font).Width : X = X + (charWidth * 0.4)
                Dim beginY As Single = Y, beginX As Single = X, endX As Single = X
                Dim yS As String = getString.Substring(6)
                ' Columns are separated by ":" and cells by ",". Each cell is drawn under the
                ' previous one, two "E" widths lower, and endX records the widest right edge
                ' reached by any cell.
                Dim zA As String() = Split(yS, ":")
                For indx As Integer = 0 To zA.Length - 1
                    Dim beginX2 As Single = X, xS As String = zA(indx), xAr As String() = Split(xS, ",")
                    For i As Integer = 0 To xAr.Length - 1
                        fControl(xAr(i), printIt, False)
                        endX = Max(endX, CSng(X))
                        X = beginX2 : Y = Y + (charWidth * 2)
                    Next
                    If indx = zA.Length - 1 Then
                        ' The horizontal rule is drawn once, after the last column, from the
                        ' table's left edge to endX at 1.2 widths below the first row. It spans
                        ' every column.
                        If printIt Then gr.DrawLine(pn, beginX, beginY + (charWidth * 1.2), endX, beginY + (charWidth * 1.2))
                    End If
                    If indx < zA.Length - 1 Then 'Draws the | between the two sections.
                        ' Each divider stands one width past the widest cell so far. It runs from
                        ' just above the first row to just above the last cell's Y, and the next
                        ' column starts one width further right, back at the top row.
                        X = endX + charWidth
                        If printIt Then gr.DrawLine(pn, X, beginY - (charWidth * 0.2), X, Y - (charWidth * 0.5))
                        Y = beginY : X = X + charWidth
                    End If
                Next
                X = CSng(endX + (charWidth * 0.3))
                If printIt Then
                    ' The bottom markers are set from the Y reached by the last column's cells. A
                    ' last column shorter than the others gives a shallower bottom.
                    saveBottomY = CSng(Y - (charWidth * 1.3))
                    bottomY = CSng(Y - (charWidth * 1.3))
                End If
            ElseIf getString.StartsWith("GRID") Then
                'Makes a grid of <> "boxes" like periodic table squares.--------------------------------------------------------------------------------------------------------
                Dim yS As String = getString.Substring(5)
                ' Field 0 is the column count and field 1 the row count. The remaining fields are
                ' cell texts filled row by row. CDbl throws on a non-numeric count, and a count of
                ' zero gives no cells.
                Dim zA As String() = Split(yS, ",")
                Dim charWidth As Single = gr.MeasureString("E", Font).Width
                Dim charHeight As Single = CSng(charWidth * 2.5)
                Dim xSquare As Single = charWidth * 4

                X = X + (charWidth * 0.4)
                Dim lDeep As Single = X, jDeep As Single = Y
                Dim tIndex As Integer = 2
                ' maxX and yDeep come from the counts alone. For example, with an "E" width of 10,
                ' three columns and two rows, the boxes are 40 by 25, maxX is X + 4 + 120 + 2, and
                ' yDeep is Y + 50 - 6.
                Dim maxX As Single = CSng(X + (xSquare * CDbl(zA(0))) + (charWidth * 0.2))
                Dim yDeep As Single = CSng(Y + (charHeight * CDbl(zA(1))) - (charWidth * 0.6))
                For i As Integer = 0 To CInt(CDbl(zA(1)) - CDbl(1))
                    For i2 As Integer = 0 To CInt(CDbl(zA(0)) - CDbl(1))
                        If printIt Then
                            gr.DrawRectangle(pn, X + CSng(xSquare * i2), Y + (charHeight * i), xSquare, charHeight)
                            If zA.Length > tIndex Then
                                ' A cell's text is offset half an "E" into its box, and X and Y
                                ' then go back to the grid origin. tIndex advances only while
                                ' printing, and boxes beyond the supplied texts stay empty.
                                X = X + CSng(xSquare * i2) + CSng(gr.MeasureString("E", Font).Width / 2)
                                Y = Y + CSng(charHeight * i) + CSng(gr.MeasureString("E", Font).Height / 2)
                                fControl(zA(tIndex), printIt, False)
                                X = lDeep : Y = jDeep : tIndex = tIndex + 1
                            End If
                        End If
                    Next
                Next
                X = CSng(maxX)
                If printIt Then
                    saveBottomY = CSng(yDeep)
                    bottomY = CSng(yDeep)
                End If
            End If
        End If
        ' This common exit restores the vertical position and font for every branch that reaches
        ' it, so only X, and in some branches the bottom markers, carry forward to the caller.
        Y = saveY
        Font = saveFont
        If pn IsNot Nothing Then pn.Dispose()
    End Sub
#End Region
End Class
