' Lays out a math-markup string from left to right at the shared pen position X, Y. When printIt
' is True it draws on gr; when printIt is False it only moves the position, so the result gives
' the size. fControl is the single dispatcher. It sends "*" and the two-character operators to
' their own drawing routines, and it passes the enclosed text of three-character tags such as
' <F>...<f> to a handler for each tag letter. Everything else is drawn as single characters or
' grouped words. The handlers get the same printIt flag and move the same X, Y, saveBottomY and
' MaxX that this walker reads after each call.
Partial Public Class clsFprint

    ''' <summary>
    ''' Returns a Point whose X is the distance X moved and whose Y is saveBottomY minus the
    ''' starting Y, both converted to Integer. For an empty string the loop never runs, so X is 0.
    ''' The counter ix is advanced by hand inside the loop body to skip characters already used, and
    ''' Next then adds one more.
    ''' </summary>
    Private Function fControl(ByVal getString As String, ByVal printIt As Boolean, Optional ByVal ReturnV As Boolean = False) As Point
        Dim tString As String
        Dim getChar() As Char
        Dim doString As Boolean = True
        ' Keeps the starting position until the end, where it is turned into the relative result.
        Dim whereX As New Point
        whereX.X = X
        whereX.Y = Y
        bottomY = Y

        getChar = getString.ToCharArray
        Dim ix As Integer

        ' When this iteration uses up an operator, doString is cleared. That skips the tag and
        ' text handling below for this character only, and the final Else sets it back.
        For ix = 0 To getChar.Length - 1
            Dim didControl As Boolean = False

            ' "*" is handled at any position, even as the last character. Inside the loop ix is
            ' always below the length, so doString is always cleared here.
            If getChar(ix) = "*" Then
                fDotMultiply(printIt)
                If ix < getChar.Length Then
                    doString = False
                End If
            ElseIf ix + 1 <= getChar.Length - 1 Then
                ' Two-character operators need a following character. For "<=" and ">=", the first
                ' character goes to fGreatLessThan. Skipping one index here, plus Next, moves past
                ' both characters.
                If (getChar(ix) = "<" Or getChar(ix) = ">") And getChar(ix + 1) = "=" Then

                    fGreatLessThan(getChar(ix), printIt)
                    ix += 1
                    If ix < getChar.Length Then
                        doString = False
                    End If
                ElseIf getChar(ix) = "=" And getChar(ix + 1) = ">" Then
                    fChemistryArrow(printIt)
                    ix += 1
                    If ix < getChar.Length Then
                        doString = False
                    End If
                End If
            End If

            If doString Then
                'cmds allow one parameter ---------------------------------------------
                If ix + 2 <= getChar.Length - 1 Then
                    ' A tag is exactly three characters: a letter between "<" and ">". If the
                    ' letter is not in AllTagStr, tString stays empty and the "<" falls through to
                    ' be drawn as literal text.
                    If getChar(ix) = "<" And getChar(ix + 2) = ">" Then
                        tString = ""
                        Dim ncount, icount As Integer

                        'make sure true for nested parenthesis
                        If InStr(AllTagStr, getChar(ix + 1)) Then
                            ' Scans from just after the opening tag for its closing tag, which is
                            ' the same letter in lower case. Each nested opening tag of that
                            ' letter raises icount and each closing one lowers it, so inner pairs
                            ' stay inside tString. Example: "<F>1<F>2<f>3<f>" collects
                            ' "1<F>2<f>3", and the "<f>" at index 12 closes the outer tag.
                            ncount = ix + 3
                            Dim flagOK As Boolean = False
                            icount = 0

                            ' This bound keeps getChar(ncount + 2) inside the array.
                            While ncount <= getString.Length - 3
                                If getChar(ncount) = "<" And getChar(ncount + 2) = ">" Then
                                    If (getChar(ncount + 1) = UCase(getChar(ix + 1))) Then
                                        icount += 1
                                    ElseIf (getChar(ncount + 1) = LCase(getChar(ix + 1))) Then
                                        If icount = 0 Then
                                            flagOK = True
                                            Exit While
                                        Else
                                            icount = icount - 1
                                        End If
                                    End If
                                    tString &= getChar(ncount)
                                Else
                                    tString &= getChar(ncount)
                                End If
                                ncount += 1
                            End While

                            'wasnt a closing control
                            If flagOK = False Then
                                ' With no matching closing tag, nothing is dispatched. The "<" is
                                ' then drawn as ordinary text and the rest is handled character by
                                ' character.
                                tString = ""
                            End If
                        End If
                        ' Each tag letter picks one handler, which receives only the enclosed
                        ' text. M, W and Y share fMatrix with modes 1, 2 and 3. An empty body such
                        ' as "<F><f>" also skips dispatch, and then the tag characters are drawn
                        ' as text.
                        If tString.Length Then
                            If getChar(ix + 1) = "F" Then
                                fFraction(tString, printIt)
                            ElseIf getChar(ix + 1) = "E" Then
                                fExponent(tString, printIt)
                            ElseIf getChar(ix + 1) = "R" Then
                                fRoot(tString, printIt)
                            ElseIf getChar(ix + 1) = "C" Then
                                fColor(tString, printIt)
                            ElseIf getChar(ix + 1) = "P" Then
                                fPointer(tString, printIt)
                            ElseIf getChar(ix + 1) = "N" Then
                                Dim currentX2, saveBottomY2 As Single
                                ' In a measuring pass that is not ReturnV, saveBottomY is restored
                                ' after fSkipLine. So the skipped line does not count in the
                                ' height this call returns.
                                If printIt = False And ReturnV = False Then
                                    currentX2 = whereX.Y
                                    saveBottomY2 = Me.saveBottomY
                                End If
                                fSkipLine(tString, printIt)
                                If printIt = False And ReturnV = False Then
                                    Me.saveBottomY = saveBottomY2
                                    whereX.Y = currentX2
                                End If
                            ElseIf getChar(ix + 1) = "X" Then
                                fCrossOut(tString, printIt)
                            ElseIf getChar(ix + 1) = "U" Then
                                fUnderline(tString, printIt)
                            ElseIf getChar(ix + 1) = "B" Then
                                ' B contents are laid out with printing forced off, even in a
                                ' printing pass. They move X but are never drawn.
                                fControl(tString, False)
                            ElseIf getChar(ix + 1) = "S" Then
                                fSubscript(tString, printIt)
                            ElseIf getChar(ix + 1) = "O" Then
                                fOfX(tString, printIt)
                            ElseIf getChar(ix + 1) = "W" Then
                                fMatrix(tString, printIt, 2)
                            ElseIf getChar(ix + 1) = "D" Then
                                fLongDivide(tString, printIt)
                            ElseIf getChar(ix + 1) = "H" Then
                                ' Links are handed the caller's printIt only when CheckLinks is
                                ' set. Otherwise they are laid out as in a measuring pass.
                                If CheckLinks Then

                                    fHyperlink(tString, printIt)
                                Else
                                    fHyperlink(tString, False)
                                End If
                            ElseIf getChar(ix + 1) = "T" Then
                                fTab(tString, printIt)
                            ElseIf getChar(ix + 1) = "Y" Then
                                fMatrix(tString, printIt, 3)
                            ElseIf getChar(ix + 1) = "M" Then
                                fMatrix(tString, printIt, 1)
                            ElseIf getChar(ix + 1) = "Z" Then
                                fSymbols(tString, printIt)
                            ElseIf getChar(ix + 1) = "L" Then
                                fLimit(tString, printIt)
                            ElseIf getChar(ix + 1) = "A" Then
                                fSummation(tString, printIt)
                            ElseIf getChar(ix + 1) = "G" Then
                                fShape(tString, printIt)
                            ElseIf getChar(ix + 1) = "J" Then
                                fMixed(tString, printIt)
                            ElseIf getChar(ix + 1) = "V" Then
                                fWordProblem(tString, printIt)
                            ElseIf getChar(ix + 1) = "Q" Then
                                fFixedWidth(tString, printIt)

                            End If

                            ' ncount stopped on the "<" of the closing tag, so ncount + 2 is its
                            ' ">" and Next resumes just after it. In the example above, ix becomes
                            ' 14.
                            ix = ncount + 2
                            didControl = True
                        End If
                    End If
                End If
                '------------------------------------------------------------------------

                If ix < getChar.Length And didControl = False Then
                    Dim theString As String, nChars As Integer
                    theString = ""

                    nChars = ix
                    'math letters

                    'this loop checks for commands.
                    'if it is a command, it exits
                    'if it is not a command, it continues to group together letters of the same string
                    If FixedWidth = False Then
                        ' Groups a run of letters and the marks "'!.;," into one word. A "-" joins
                        ' only after three characters; before that it ends the run. The run stops
                        ' in front of sin, cos, tan, sec, csc, cot, log and ln, so the name is
                        ' drawn as its own word. Example: "sinx" at the start of the string yields
                        ' "sin", and "sinhx" takes the h too, yielding "sinh".
                        While Char.IsLetter(getChar(nChars)) Or InStr("'!.;,", getChar(nChars)) Or (getChar(nChars) = "-" And theString.Length >= 3)
                            If nChars > 2 Then 'find a command prior to the h using sin, h, e to see if 3 characters means a math cmd
                                Dim getThree As String
                                getThree = getChar(nChars - 3) & getChar(nChars - 2) & getChar(nChars - 1)
                                If getThree = "sin" Or getThree = "cos" Or getThree = "tan" Or getThree = "sec" Or getThree = "csc" Or getThree = "cot" Or getThree = "log" Then

                                    If nChars > 3 Then 'need at least sin or log(
                                        ' The look-back may reach before the run's own start. A
                                        ' name preceded by a letter or a space stays in the word,
                                        ' so " sinx" is grouped as "sinx". After any other
                                        ' character it splits off: in "2sinx", the "2" is drawn
                                        ' alone and then "sin" is grouped.
                                        If Not Char.IsLetter(getChar(nChars - 4)) And getChar(nChars - 4) <> " " Then
                                            If getChar(nChars) = "h" Then
                                                theString &= "h"
                                                nChars += 1
                                            End If
                                            Exit While
                                        End If
                                    Else
                                        If getChar(nChars) = "h" Then
                                            theString &= "h"
                                            nChars += 1
                                        End If
                                        Exit While
                                    End If
                                End If
                            End If

                            'find a command prior to the e using l
                            If nChars > 1 Then
                                Dim getTwo As String
                                getTwo = getChar(nChars - 2) & getChar(nChars - 1)
                                ' "ln" follows the same rule with one character of look-back, so
                                ' "lnx" at the start of the string yields "ln".
                                If getTwo = "ln" Then
                                    If nChars > 2 Then
                                        If Not Char.IsLetter(getChar(nChars - 3)) And getChar(nChars - 3) <> " " Then
                                            Exit While
                                        End If
                                    Else
                                        Exit While
                                    End If
                                End If
                            End If
                            'end find a command
                            theString &= getChar(nChars)
                            nChars += 1
                            If nChars >= getChar.Length Then Exit While
                        End While
                    End If

                    'reset index  and loop pointer
                    If printIt = False And theString <> "" Then
                        ' While measuring, ix jumps to the word's last character here. While
                        ' printing, the same jump happens at the draw below, so both passes step
                        ' through the text alike.
                        ix += (theString.Length - 1)
                    End If
                    ' Fixed width skips grouping, so every character is drawn alone. Each one
                    ' advances exactly FixedWidthSize: a quarter before drawing and three quarters
                    ' after.
                    If FixedWidth Then
                        X += FixedWidthSize * 0.25
                    End If
                    If printIt Then

                        ' These six characters are symbols. GalmevexFont has its own glyphs for
                        ' them; any other font builds them from Microsoft Sans Serif pieces drawn
                        ' over each other.
                        If getChar(ix) = "`" Or getChar(ix) = "\" Or getChar(ix) = "$" Or _
                        getChar(ix) = "{" Or getChar(ix) = "@" Or getChar(ix) = "}" Then
                            'special math symbols
                            If Font.Name = "GalmevexFont" Then
                                gr.DrawString(getChar(ix), Font, whichBrush, X, Y)
                            Else
                                ' The composite pieces use a Microsoft Sans Serif font of the
                                ' current size. The pen and font created here are disposed once
                                ' the symbol is drawn.
                                Dim f1 As Font
                                f1 = New Font("Microsoft Sans Serif", Font.Size)
                                Dim p1 As New Pen(whichBrush, 1)
                                ' A plus sign with an underscore drawn over it, raised by 12% of
                                ' the plus height.
                                If getChar(ix) = "\" Then
                                    gr.DrawString("+", f1, whichBrush, X, Y)
                                    gr.DrawString("_", f1, whichBrush, X, Y - gr.MeasureString("+", f1).Height * 0.12)
                                ElseIf getChar(ix) = "`" Then
                                    ' A tilde lowered by an eighth of its height, with two
                                    ' vertical strokes across it. At size 8 the strokes are lines;
                                    ' at other sizes they are "I" glyphs at three quarters of the
                                    ' size.
                                    gr.DrawString("~", f1, whichBrush, X, Y + gr.MeasureString("~", f1).Height * 0.125)
                                    Dim f2 As New Font(f1.FontFamily, f1.Size * 0.75)
                                    If f1.Size = 8 Then
                                        gr.DrawLine(p1, CSng(X + gr.MeasureString("~", f1).Width * 0.48), CSng(Y + gr.MeasureString("i", f1).Height * 0.38), CSng(X + gr.MeasureString("~", f1).Width * 0.48), CSng(Y + gr.MeasureString("i", f1).Height * 0.75))
                                        gr.DrawLine(p1, CSng(X + gr.MeasureString("~", f1).Width * 0.68), CSng(Y + gr.MeasureString("i", f1).Height * 0.42), CSng(X + gr.MeasureString("~", f1).Width * 0.68), CSng(Y + gr.MeasureString("i", f1).Height * 0.75))
                                    Else
                                        gr.DrawString("I", f2, whichBrush, X + gr.MeasureString("~", f1).Width * 0.18, Y + gr.MeasureString("i", f1).Height * 0.2)
                                        gr.DrawString("I", f2, whichBrush, X + gr.MeasureString("~", f1).Width * 0.38, Y + gr.MeasureString("i", f1).Height * 0.24)
                                    End If
                                    f2.Dispose()
                                ElseIf getChar(ix) = "$" Then  'strike out
                                    ' An equals sign with a slash over it, shifted right by 15% of
                                    ' the equals width.
                                    gr.DrawString("=", f1, whichBrush, X, Y)
                                    gr.DrawString("/", f1, whichBrush, X + gr.MeasureString("=", f1).Width * 0.15, Y)
                                ElseIf getChar(ix) = "{" Then
                                    ' A raised underscore with two dots stacked near its left
                                    ' side, at 10% and 40% of the plus height above Y.
                                    gr.DrawString("_", f1, whichBrush, X, Y - gr.MeasureString("+", f1).Height * 0.4)
                                    gr.DrawString(".", f1, whichBrush, X + gr.MeasureString("+", f1).Width * 0.15, Y - gr.MeasureString("+", f1).Height * 0.1)
                                    gr.DrawString(".", f1, whichBrush, X + gr.MeasureString("+", f1).Width * 0.15, Y - gr.MeasureString("+", f1).Height * 0.4)
                                ElseIf getChar(ix) = "@" Then
                                    ' An equals sign and a tilde drawn at the same origin.
                                    gr.DrawString("=", f1, whichBrush, X, Y)
                                    gr.DrawString("~", f1, whichBrush, X, Y)
                                ElseIf getChar(ix) = "}" Then
                                    ' A horizontal stroke, then a diagonal rising from its left
                                    ' end to the right. All offsets, vertical ones included, are
                                    ' fractions of the underscore width.
                                    gr.DrawLine(p1, CSng(X + gr.MeasureString("_", f1).Width * 0.2), CSng(Y + gr.MeasureString("_", f1).Width * 1.05), CSng(X + gr.MeasureString("_", f1).Width * 0.8), CSng(Y + gr.MeasureString("_", f1).Width * 1.05))
                                    ' Antialiasing is switched on only for the diagonal, then set
                                    ' to None afterwards whatever the earlier mode was.
                                    gr.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                                    gr.DrawLine(p1, CSng(X + gr.MeasureString("_", f1).Width * 0.2), CSng(Y + gr.MeasureString("_", f1).Width * 1.05), CSng(X + gr.MeasureString("_", f1).Width * 0.8), CSng(Y + gr.MeasureString("_", f1).Width * 0.4))

                                    gr.SmoothingMode = Drawing2D.SmoothingMode.None
                                End If
                                p1.Dispose()
                                f1.Dispose()
                            End If
                            'end special math symbols
                            currentY = Y
                            currentX = X

                        Else

                            If theString = "" Then
                                gr.DrawString(getChar(ix), Font, whichBrush, X, Y)
                            Else
                                ' Moves ix to the word's last character, matching the
                                ' measuring-pass jump above.
                                ix += theString.Length - 1
                                gr.DrawString(theString, Font, whichBrush, X, Y)
                            End If

                            currentY = Y
                            currentX = X
                        End If
                    End If

                    If FixedWidth Then
                        X += FixedWidthSize * 0.75

                    Else

                        ' A symbol advances by three quarters of a measured width. With
                        ' GalmevexFont that is the symbol's own width; otherwise it is the width
                        ' of one of the pieces used to build it.
                        If getChar(ix) = "`" Or getChar(ix) = "\" Or getChar(ix) = "$" Or _
                        getChar(ix) = "{" Or getChar(ix) = "@" Or getChar(ix) = "}" Then
                            If Font.Name = "GalmevexFont" Then
                                X += gr.MeasureString(getChar(ix), Font).Width * 0.75
                            Else
                                If getChar(ix) = "\" Then
                                    X += gr.MeasureString("_", Font).Width * 0.75
                                ElseIf getChar(ix) = "`" Then
                                    X += gr.MeasureString("~", Font).Width * 0.75
                                ElseIf getChar(ix) = "$" Then
                                    X += gr.MeasureString("=", Font).Width * 0.75
                                ElseIf getChar(ix) = "{" Then
                                    X += gr.MeasureString("_", Font).Width * 0.75
                                ElseIf getChar(ix) = "@" Then
                                    X += gr.MeasureString("=", Font).Width * 0.75
                                ElseIf getChar(ix) = "}" Then
                                    X += gr.MeasureString("_", Font).Width * 0.75
                                End If
                            End If
                        Else

                            ' A single character advances by 0.75 of MeasureString's width, which
                            ' includes GDI+ padding. A word uses GenericTypographic, which omits
                            ' that padding, plus a quarter of a space.
                            If theString = "" Then
                                X += gr.MeasureString(getChar(ix), Font).Width * 0.75
                            Else
                                X += gr.MeasureString(theString, Font, 1000, StringFormat.GenericTypographic).Width
                                X += (gr.MeasureString(" ", Font).Width) * 0.25

                                Dim atEnd As Boolean
                                atEnd = False
                                ' atEnd is set only when a character that is neither a letter nor
                                ' a digit follows the word. At the very end of the string it stays
                                ' False.
                                If ix + 1 < getChar.Length Then
                                    If Not Char.IsLetter(getChar(ix + 1)) And Not Char.IsNumber(getChar(ix + 1)) Then
                                        atEnd = True
                                    End If
                                End If

                                ' Function names followed by a letter or digit, or ending the
                                ' string, get an extra half space. For example, "sin" in "sinx"
                                ' gets a half space before the "x".
                                If Not atEnd Then
                                    If theString = "sin" Or theString = "cos" Or theString = "tan" Or theString = "sec" Or theString = "csc" Or theString = "cot" Or _
                                                theString = "log" Or theString = "ln" Then
                                        X += gr.MeasureString(" ", Font).Width * 0.5
                                    ElseIf theString = "sinh" Or theString = "cosh" Or theString = "tanh" Or theString = "sech" Or theString = "csch" Or theString = "coth" Then
                                        X += gr.MeasureString(" ", Font).Width * 0.5
                                    End If
                                End If
                            End If
                        End If

                    End If
                    currentX = X
                    ' MaxX holds the rightmost X reached, and it is updated only while printing.
                    If printIt Then MaxX = Math.Max(MaxX, X)

                End If
            Else
                doString = True
            End If
        Next
        ' X becomes the width advanced, and Y the depth from the starting Y down to whatever
        ' saveBottomY holds after the walk.
        whereX.X = X - whereX.X
        whereX.Y = CInt(saveBottomY) - whereX.Y
        Return whereX

    End Function

End Class
