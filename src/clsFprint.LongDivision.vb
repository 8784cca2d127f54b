' Draws pieces of math and chemistry notation onto the shared Graphics surface gr at the pen
' position X,Y: over- and underlines and arcs, a division layout with a bracket and bar, a
' reaction arrow, a symbol with a bar beneath, a raised dot, subscripts and function notation.
' Each routine moves X past what it draws, and most hand their text to fControl together with
' printIt, so the same code can measure (printIt False) or draw. They share X, Y, topY, bottomY,
' SaveRootTopY, SaveRootBottomY, saveBottomY, currentX/currentY, Font and whichBrush. Line offsets
' are fractions of the measured text height, with separate fractions for the font checked by name.
Partial Public Class clsFprint

    Private Sub fUnderline(ByVal getString As String, ByVal printIt As Boolean)
        Dim over As Boolean = False
        Dim useArc As Boolean = False
        ' The "over," or "arc," prefix is removed before the text is drawn, so only the rest is
        ' rendered; "arc," also sets over.
        If getString.StartsWith("over,") Then
            getString = getString.Remove(0, 5)
            over = True
        ElseIf getString.StartsWith("arc,") Then
            getString = getString.Remove(0, 4)
            over = True
            useArc = True
        End If
        ' Empty text still records the pen position, taken before anything is drawn, when
        ' printing.
        If printIt And getString.TrimEnd() = "" Then
            ComboBoxLocation.Add(New Point(CInt(X), CInt(Y)))
        End If
        ' tempX keeps the start and X after fControl gives the end, so the line spans exactly the
        ' rendered text.
        Dim tempX As Single = X
        fControl(getString, printIt, False)
        If printIt = True Then
            ' rmdr is the line's vertical offset as a fraction of text height. With height 20 and
            ' the named font, an underline sits 0.7*20=14 below Y, or 25.2 when the text has <F>.
            ' Outside that font an overline keeps rmdr at 0, so it is drawn at Y itself.
            Dim rmdr As Single
            If Font.Name = "GalmevexFont" Then
                If over = True Then
                    rmdr = -0.15
                Else : rmdr = 0.7
                End If
                If getString.IndexOf("<F>") > -1 Then
                    rmdr = rmdr * 1.8
                End If
            Else
                If over = True Then
                Else : rmdr = 0.85
                End If
                If getString.IndexOf("<F>") > -1 Then
                    rmdr = rmdr * 1.65
                End If
            End If
            If Font.Name = "GalmevexFont" Then
                gr.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            End If
            Using linePen As New Pen(whichBrush, 1)
                If useArc = True Then
                    ' Start angle 180 with sweep 180 draws the upper half of an ellipse h/3 tall,
                    ' left to right, as a cap over the text; its top is doubled rmdr below Y.
                    gr.DrawArc(linePen, tempX + gr.MeasureString(getString, Font).Height * 0.17F, Y + (gr.MeasureString(getString, Font).Height * rmdr * 2), X - (tempX + gr.MeasureString(getString, Font).Height * 0.17F), gr.MeasureString(getString, Font).Height / 3, 180, 180)
                Else
                    gr.DrawLine(linePen, tempX + gr.MeasureString(getString, Font).Height * 0.17F, Y + (gr.MeasureString(getString, Font).Height * rmdr), X, Y + (gr.MeasureString(getString, Font).Height * rmdr))
                End If
            End Using
            ' Smoothing is reset so later drawing is not antialiased.
            gr.SmoothingMode = Drawing2D.SmoothingMode.None
        End If
    End Sub

    ''' <summary>
    ''' Fields are comma separated and at least two are needed, because field 1 is read
    ''' unconditionally. For "a,b,c,d,e": a is drawn left of the bracket and b inside it, c
    ''' (underlined, even index) and d are stacked below b, and e is drawn above the bar. A comma
    ''' inside a field would split it.
    ''' </summary>
    Private Sub fLongDivide(ByVal getString As String, ByVal printIt As Boolean)
        Dim tempString As String = getString
        Dim rootX As Single
        Dim getStringSplit() As String = tempString.Split(",")
        If printIt = True Then
            ' A non-empty last field needs room above, so everything shifts down 0.9 line heights;
            ' the end of the method undoes it.
            If getStringSplit(getStringSplit.Length - 1) <> "" Then
                Y += gr.MeasureString(getString, Font).Height * 0.9
                bottomY += gr.MeasureString(getString, Font).Height * 0.9
            End If
        End If
        topY = Y
        Dim finalUnderlineX As Single = X
        Dim tempY As Single = Y
        SaveRootBottomY = 0
        SaveRootTopY = topY
        ' Measuring pass over field 1 only, to learn its vertical extent before anything is drawn;
        ' if it leaves SaveRootBottomY at zero, bottomY is used.
        fControl(getStringSplit(1), False, False)
        If SaveRootBottomY = 0 Then
            SaveRootBottomY = bottomY
        End If
        X = finalUnderlineX
        Y = tempY
        fControl(getStringSplit(0), printIt, False)
        Dim rootBottomY As Single = SaveRootBottomY - (gr.MeasureString("~", Font).Height * 0.9)
        Dim rootX2 As Single = X + (gr.MeasureString("_", Font).Width * 0.47)
        rootX = rootX2
        ' Each line of height that field 1 spans moves the bracket right by 0.28 underscore
        ' widths. With top 100, bottom 150 and height 20, rootBottomY goes 132, 112, 92: two
        ' steps, 0.56 widths.
        Do While rootBottomY > SaveRootTopY
            rootBottomY = rootBottomY - gr.MeasureString("&", Font).Height
            rootX2 = rootX2 + (gr.MeasureString("_", Font).Width * 0.28)
        Loop
        X = rootX2 + (gr.MeasureString("_", Font).Width * 0.2)
        Dim originalX As Single = X
        Dim rootBottomOriginalY As Single = bottomY
        fControl(getStringSplit(1), printIt, False)
        ' ansR is the right end of field 1 and of the bar.
        Dim ansR As Single = X
        If printIt = True Then
            ' Runs only when printing and only with four or more fields. Each row restarts at
            ' originalX, moves down one line of field 1, and gets extra space when it or the row
            ' above has <F>.
            For i As Integer = 2 To getStringSplit.Length - 2
                X = originalX
                Y = Y + gr.MeasureString(getStringSplit(1), Font).Height
                If getStringSplit(i).IndexOf("<F>") > -1 Then
                    If i = 2 Then
                        Y = Y + (gr.MeasureString("F", Font).Height * 0.25)
                    Else
                        Y = Y + (gr.MeasureString("F", Font).Height * 0.45)
                    End If
                End If
                If getStringSplit(i - 1).IndexOf("<F>") > -1 Then
                    Y = Y + (gr.MeasureString("F", Font).Height * 0.45)
                End If
                X = X - (gr.MeasureString("-", Font).Width * 0.75)
                If i Mod 2 <> 1 Then
                    fControl("<U>" & getStringSplit(i) & "<u>", printIt, False)
                Else
                    fControl(getStringSplit(i), printIt, False)
                End If
            Next
        End If
        ' Holds bottomY for the final restore; the assignment near the end overrides the earlier
        ' resets.
        Dim rootBottomX As Single = bottomY
        X = originalX : Y = rootBottomY
        If getStringSplit(getStringSplit.Length - 1).IndexOf("<F>") > -1 Then
            Y = Y - (gr.MeasureString("F", Font).Height * 0.5)
        End If
        fControl(getStringSplit(getStringSplit.Length - 1), printIt, False)
        ' With no last field the pen continues after field 1 instead of from originalX.
        If getStringSplit(getStringSplit.Length - 1) = "" Then
            X = ansR
        End If
        bottomY = rootBottomOriginalY
        Y = tempY
        rootX2 = rootX2 - (gr.MeasureString("_", Font).Width * 0.3)
        rootBottomY = rootBottomY + (gr.MeasureString("_", Font).Height * 0.05)
        Dim rootBottomX2 As Single = rootX2 + (gr.MeasureString("_", Font).Width * 0.2)
        Dim betweenDots As Single = rootBottomY + (gr.MeasureString("|", Font).Height * 0.9)
        If printIt = True Then
            If Font.Name = "GalmevexFont" Then
                gr.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                Using barPen As New Pen(whichBrush, 2)
                    gr.DrawLine(barPen, rootBottomX2, rootBottomY + gr.MeasureString("_", Font).Height * 0.72F, ansR, rootBottomY + gr.MeasureString("_", Font).Height * 0.72F)
                End Using
            Else
                gr.SmoothingMode = Drawing2D.SmoothingMode.None
                Using barPen As New Pen(whichBrush, 1)
                    gr.DrawLine(barPen, rootBottomX2, rootBottomY + gr.MeasureString("_", Font).Height * 0.85F, ansR, rootBottomY + gr.MeasureString("_", Font).Height * 0.85F)
                End Using
            End If

            ' end of big root
            gr.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            rootBottomX2 = rootBottomX2 - gr.MeasureString("|", Font).Height * 0.17
            Dim rootPen As Pen
            Dim rootOffset As Single
            If Font.Name = "GalmevexFont" Then
                rootPen = New Pen(whichBrush, 2)
                betweenDots = betweenDots - gr.MeasureString("|", Font).Height * 0.17
                rootOffset = 0.7
            Else
                rootPen = New Pen(whichBrush, 1)
                betweenDots = betweenDots * 1
                rootOffset = 0.9
            End If
            ' Angles 270 to 90 draw the right half of a 6-pixel-wide ellipse, the curved bracket,
            ' from betweenDots down to the bottom of field 1.
            gr.DrawArc(rootPen, rootBottomX2, betweenDots, 6, bottomY + (gr.MeasureString(getStringSplit(1), Font).Height * rootOffset) - betweenDots, 270, 180)
            rootPen.Dispose()
            gr.SmoothingMode = Drawing2D.SmoothingMode.None
        End If
        If printIt = True Then
            If getStringSplit(getStringSplit.Length - 1) <> "" Then
                Y -= gr.MeasureString(getString, Font).Height * 0.9
                bottomY -= gr.MeasureString(getString, Font).Height * 0.9
            End If
            bottomY = rootBottomX
            saveBottomY = rootBottomX
        End If
        ' Merging extents lets an enclosing layout include this block's height.
        saveBottomY = Math.Max(saveBottomY, bottomY)
        SaveRootBottomY = Math.Max(SaveRootBottomY, bottomY)
        SaveRootTopY = Math.Min(SaveRootTopY, topY)
    End Sub

    ''' <summary>
    ''' X always advances 1.4 underscore widths, printed or not, so measuring and drawing match.
    ''' </summary>
    Private Sub fChemistryArrow(ByVal printIt As Boolean)
        X = X + (gr.MeasureString("_", Font).Width * 0.3)
        If printIt = True Then
            gr.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            Dim width2 As Single
            Dim width3 As Single
            Dim width4 As Single
            Dim arrowPen As Pen
            ' The divisors set heights: the shaft at h/width3, one head ending lower at h/width2
            ' and one higher at h/width4; with the named font, h/3, h/2 and h/5.
            If Font.Name = "GalmevexFont" Then
                width2 = 2
                width3 = 3
                width4 = 5
                arrowPen = New Pen(whichBrush, 2)
            Else
                width2 = 1.7
                width3 = 2.2
                width4 = 3
                arrowPen = New Pen(whichBrush, 1)
            End If
            gr.DrawLine(arrowPen, X, Y + (gr.MeasureString("+", Font).Height / width3), X + gr.MeasureString("_", Font).Width, Y + (gr.MeasureString("+", Font).Height / width3))
            gr.DrawLine(arrowPen, X + gr.MeasureString("_", Font).Width, Y + (gr.MeasureString("+", Font).Height / width3), X + gr.MeasureString("_", Font).Width / 2, Y + (gr.MeasureString("+", Font).Height / width2))
            gr.DrawLine(arrowPen, X + gr.MeasureString("_", Font).Width, Y + (gr.MeasureString("+", Font).Height / width3), X + gr.MeasureString("_", Font).Width / 2, Y + (gr.MeasureString("+", Font).Height / width4))
            arrowPen.Dispose()
        End If
        X = X + (gr.MeasureString("_", Font).Width * 1.1)
    End Sub

    ''' <summary>
    ''' The symbol is drawn, then an underscore at the same start X, stacking a bar beneath it.
    ''' </summary>
    Private Sub fGreatLessThan(ByVal getString As String, ByVal printIt As Boolean)
        Dim x1, y1 As Single
        If Font.Name = "GalmevexFont" Then
            X = X + (gr.MeasureString("_", Font).Width * 0.15)
        Else
            X = X + (gr.MeasureString("_", Font).Width * 0.05)
        End If
        x1 = X : y1 = Y
        ' The symbol is raised 0.05 height here and another 0.05 when drawn.
        Y = Y - (gr.MeasureString(getString, Font).Height * 0.05)
        If printIt = True Then
            If Font.Name = "GalmevexFont" Then
                gr.DrawString(getString, Font, whichBrush, X, Y - (gr.MeasureString(getString, Font).Height * 0.05))
            Else
                gr.DrawString(getString, Font, whichBrush, X, Y - (gr.MeasureString(getString, Font).Height * 0.05))
            End If
            ' currentX and currentY change only when printing.
            currentY = Y : currentX = X
            X = x1
            If Font.Name = "GalmevexFont" Then
                gr.DrawString("_", Font, whichBrush, X, Y - (gr.MeasureString(getString, Font).Height * 0.14))
            Else
                gr.DrawString("_", Font, whichBrush, X, Y - (gr.MeasureString(getString, Font).Height * 0.1))
            End If
            currentX = X + (gr.MeasureString(getString, Font).Width * 0.75)
        End If
        Y = y1
        X = x1
        ' The advance is 0.85 underscore widths after the small leading offset.
        X = X + (gr.MeasureString("_", Font).Width * 0.85)
    End Sub

    Private Sub fDotMultiply(ByVal printIt As Boolean)

        ' A 1.3 times larger "." is lifted by 0.35 of its own height so it sits near mid-height
        ' instead of on the baseline.
        Dim fontBigger As New Font(Font.FontFamily, Font.Size * 1.3)
        Dim x1, y1 As Single
        x1 = X : y1 = Y
        Y = Y - (gr.MeasureString("*", fontBigger).Height * 0.35)
        X = X + (gr.MeasureString("*", Font).Height * 0.05)
        If printIt = True Then
            gr.DrawString(".", fontBigger, whichBrush, X, Y)
            currentX = X + (gr.MeasureString("*", Font).Width * 0.75)
            currentY = Y + (gr.MeasureString("*", fontBigger).Height * 0.35)
        End If
        Y = y1
        X = x1
        ' The advance is 0.75 of a "*" width whether or not it prints.
        X = X + (gr.MeasureString("*", Font).Width * 0.75)
        fontBigger.Dispose()
    End Sub

    Private Sub fSubscript(ByVal getString As String, ByVal printIt As Boolean)
        ' At 0.65 size, 12pt text becomes 7.8pt, lowered by 0.45 of the small height.
        Dim fontSmaller As New Font(Font.FontFamily, Font.Size * 0.65)
        Dim SaveFont As Font = Font
        Dim Y1 As Single
        Y1 = Y
        Font = fontSmaller
        Y = Y + (gr.MeasureString(getString, Font).Height * 0.45)
        X = X + (gr.MeasureString(" ", Font).Width * 0.3)
        ' Fraction markers are stripped, so a subscript is never laid out as a fraction.
        getString = getString.Replace("<F>", "").Replace("<f>", "")
        fControl(getString, printIt, False)
        Font = SaveFont
        fontSmaller.Dispose()
        ' X is not restored, so the pen stays after the subscript.
        Y = Y1
    End Sub

    ''' <summary>
    ''' Without a comma the text becomes "f(text)"; with one, fields 0 and 1 become "name(arg)" and
    ''' any further fields are ignored.
    ''' </summary>
    Private Sub fOfX(ByVal getString As String, ByVal printIt As Boolean)
        If getString.IndexOf(",") = -1 Then
            fControl("f(" & getString & ")", printIt, False)
        Else
            Dim getStringSplit1() As String = getString.Split(",")
            If getStringSplit1(0) = "fogmode" Then
                ' Field 1 is split on the letter "o"; between pieces a 0.75-size "o" is drawn with
                ' small gaps, so "fogmode,fog" gives f, a small o, g.
                Dim getStringSplit2() As String = getStringSplit1(1).Split("o")
                For i As Integer = 0 To getStringSplit2.Length - 1
                    fControl(getStringSplit2(i), printIt, False)
                    Dim SaveFont As Font
                    If i < getStringSplit2.Length - 1 Then
                        SaveFont = Font
                        Font = New Font(Font.Name, Font.Size * 0.75)
                        X = X + (gr.MeasureString("o", Font).Width * 0.3)
                        Y = Y + (gr.MeasureString("o", Font).Height * 0.05)
                        fControl("o", printIt, False)
                        Y = Y - (gr.MeasureString("o", Font).Height * 0.05)
                        X = X + (gr.MeasureString("o", Font).Width * 0.2)
                        ' The temporary font is disposed before the saved font is restored.
                        Font.Dispose()
                        Font = SaveFont
                    End If
                Next
            Else
                fControl(getStringSplit1(0) & "(" & getStringSplit1(1) & ")", printIt, False)
            End If
        End If
    End Sub

End Class
