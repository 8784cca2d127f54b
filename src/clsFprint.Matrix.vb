' Lays out and draws grid-style notation, tab stops and clickable links for a text renderer that
' works from a shared drawing position. fMatrix rewrites its markup into rows separated by "/",
' with "<T>P" tags that centre each cell in its column. It then passes each row to fControl and
' draws bars, square brackets, an L-shaped divider or a curly brace around the result. fTab moves
' X either by a fixed amount or to the next tab stop, using MatrixTab, which fMatrix sets while
' drawing its rows and clears at the end. fHyperlink places a LinkLabel only when printing but
' always advances X, so measuring passes and drawing passes agree. All three methods read and
' update the class fields X and Font, and fMatrix also moves Y and the bound fields.
Option Strict Off
Option Explicit On
Imports algebra2Solved06.FprintDrawing
Imports System.Drawing.Drawing2D
Partial Public Class clsFprint

    ''' <summary>
    ''' GetMode picks the frame: 1 for square brackets, 4 for plain vertical bars (also forced by a
    ''' "D," prefix), 3 for a divider after the first column and above the last row, and any other
    ''' value for a left curly brace. With printIt False nothing is drawn, but X and the bound
    ''' fields still advance.
    ''' </summary>
    Private Sub fMatrix(ByVal getString As String, ByVal printIt As Boolean, ByVal GetMode As Integer)

        Dim FirstHere As Integer
        Dim f As Integer

        Dim SaveFont As Drawing.Font

        Dim ArrayOfWidth() As Integer
        Dim startX, addOffset As Single

        Dim maxBottomY As Single

        Dim Level, Levels As Integer

        Dim fractionString As String

        ' Font is restored from SaveFont at the end, so any smaller font made for a bold-level
        ' prefix lasts only for this call.
        SaveFont = Font
        Dim MatrixBoldLevel As Integer

        MatrixBoldLevel = 0
        Dim BoldCount As Integer
        ' Each "<n>" prefix (n from 1 to 9) is stripped, sets the column after which a hatched
        ' separator is drawn, and shrinks the font by one point, disposing the intermediate font
        ' but never the caller's. The loop counts upward, so "<2><5>" matches both prefixes while
        ' "<5><2>" matches only 5.
        For BoldCount = 1 To 9
            If getString.StartsWith("<" & CStr(BoldCount) & ">") Then

                MatrixBoldLevel = BoldCount

                getString = getString.Remove(0, 3)
                Dim levelFont As Drawing.Font = Font
                Font = New Drawing.Font(Font.Name, Font.Size - 1)
                If levelFont IsNot SaveFont Then levelFont.Dispose()
            End If
        Next

        If getString.StartsWith("D,") Then
            GetMode = 4
            getString = getString.Remove(0, 2)
        End If

        ' An empty cell at a row boundary (",:" or ":,") gets a "<C>?<c>" filler instead of an
        ' empty entry.
        getString = getString.Replace(",:", ",<C>?<c>:").Replace(":,", ":<C>?<c>,")

        ' InMatrix is set here only on a printing pass whose text contains "|<p>", and this method
        ' does not clear it.
        If getString.IndexOf("|<p>") > -1 And printIt = True Then
            InMatrix = True
        End If

        ' Per-column maximum widths, indexed by column number from 0 to 25.
        ReDim ArrayOfWidth(25)
        Dim returnString As String
        Dim a As Integer


        ' Rows are separated by ":" and cells by ",". The first pass finds each column's widest
        ' cell and the second rewrites every cell centred in its column. X is saved in a and
        ' restored so the measuring calls leave the drawing position where it was.
        If GetMode = 1 Or GetMode = 3 Or GetMode = 4 Then
            a = X
            Dim asplit1() As String = getString.Split(":")
            Dim all() As String
            Dim align1, align2 As Integer
            Dim u As Integer


            For f = 0 To UBound(asplit1)
                all = asplit1(f).Split(",")
                For u = 0 To UBound(all) 'Loop through all
                    ' A cell's width is the X reported by a non-printing fControl call, measured
                    ' with the "<P>|<p>" and "<P>W|<p>" markers removed.
                    With fControl(all(u).Replace("<P>|<p>", "").Replace("<P>W|<p>", ""), False, False)
                        align1 = .X
                    End With

                    ArrayOfWidth(u) = Math.Max(ArrayOfWidth(u), align1)
                Next


            Next

            For Levels = 0 To UBound(asplit1)
                all = asplit1(Levels).Split(",")
                For u = 0 To UBound(all) 'Loop through all
                    With fControl(all(u).Replace("<P>|<p>", "").Replace("<P>W|<p>", ""), False, False)
                        align2 = .X
                    End With
                    ' Each cell is padded left by half its slack and right by the other half plus
                    ' a 15-unit column gap. For a column 40 wide and a cell 30 wide, that is 5
                    ' before and 5 + 15 = 20 after. The last cell in a row gets no right padding.
                    returnString += "<T>P" & (ArrayOfWidth(u) - align2) / 2 & "<t>" & all(u)
                    If u < UBound(all) Then
                        returnString += "<T>P" & ((ArrayOfWidth(u) - align2) - (ArrayOfWidth(u) - align2) / 2) + 15 & "<t>"
                    End If
                Next

                ' Rows are rejoined with "/", which the row split below treats as the row
                ' separator.
                If Levels < UBound(asplit1) Then
                    returnString += "/"
                End If
            Next
            getString = returnString
            X = a

            ' Every "X" character in the rebuilt text becomes a space, after the widths have been
            ' measured.
            getString = getString.Replace("X", " ")

        End If

        ' This mode keeps its text as is, apart from turning ":" into row breaks and spacing out
        ' commas and "for".
        If GetMode = 2 Then
            getString = getString.Replace(":", "/")
            getString = getString.Replace(",", ", ")
            getString = getString.Replace("for", "  for  ")
        End If

        ' NumberOfLevels counts the row heights the block spans. Inside <F>...<f> tags a "/" is a
        ' fraction bar, not a row break: it is hidden as "<TEMP>" until after the split. A run of
        ' slashes at one nesting level adds one height in total, not one per slash.
        Dim NumberOfLevels As Integer = 1
        Dim CurrentLevels As Integer = 0
        If InStr(getString, "<F>") Then
            For FirstHere = 0 To getString.Length - 1
                ' A character counts as a tag letter only when it sits between "<" and ">", so
                ' "<F>" raises the nesting level and "<f>" lowers it.
                If FirstHere > 0 And FirstHere < getString.Length - 1 Then
                    If getString.Substring(FirstHere - 1, 1) = "<" And getString.Substring(FirstHere + 1, 1) = ">" Then

                        If getString.Substring(FirstHere, 1) = "F" Then
                            Level = Level + 1
                        ElseIf getString.Substring(FirstHere, 1) = "f" Then
                            Level = Level - 1
                        End If

                    End If
                End If

                If getString.Substring(FirstHere, 1) = "/" Then
                    If Level > 0 Then
                        fractionString += "<TEMP>"
                        If CurrentLevels <> Level Then
                            NumberOfLevels = NumberOfLevels + 1
                            CurrentLevels = Level
                        End If
                    Else
                        CurrentLevels = 0
                        NumberOfLevels = NumberOfLevels + 1
                    End If
                End If

                fractionString += getString.Substring(FirstHere, 1)
            Next
            ' Each marked slash became "<TEMP>/", and collapsing that to "<TEMP>" keeps it out of
            ' the row split.
            getString = fractionString.Replace("<TEMP>/", "<TEMP>")
        ElseIf InStr(getString, "/") Then

            ' Without fractions every "/" starts a new row; for example "a/b/c" gives 3 levels.
            For FirstHere = 0 To getString.Length - 1
                If getString.Substring(FirstHere, 1) = "/" Then
                    NumberOfLevels = NumberOfLevels + 1
                End If

            Next
        End If

        Dim otherY, otherX As Single

        otherY = Y
        otherX = X

        ' otherX is the left edge of the cells, one "{" width in from the start, which leaves room
        ' for the left frame.
        otherX = otherX + gr.MeasureString("{", Font).Width

        Dim splitArray() As String = getString.Split("/")
        For FirstHere = 0 To UBound(splitArray)
            ' Empty rows become a single space so they still measure and draw with a row height.
            If splitArray(FirstHere) = "" Then
                splitArray(FirstHere) = " "
            End If
            splitArray(FirstHere) = splitArray(FirstHere).Replace("<TEMP>", "/")

        Next

        ' Y moves up by half of the extra rows so the block is centred on the caller's line. With
        ' 3 levels and a first-row height h, it rises by h.
        Y = Y - gr.MeasureString(splitArray(0), Font).Height * (NumberOfLevels - 1) * 0.5

        topY = Math.Min(topY, Y)

        X = otherX ' If there was a lot bigger matrix then it goes to that X
        Dim SaveY As Single = Y

        Dim newx, biggest As Integer
        newx = X
        For FirstHere = 0 To UBound(splitArray)

            ' Rows holding fractions are taller, so Y gets half the extra height before the row is
            ' drawn and half after, centring the row in its space.
            CurrentLevels = GetFractionLevels(splitArray(FirstHere))

            Y = Y + gr.MeasureString(splitArray(FirstHere), Font).Height * (CurrentLevels - 1) * 0.5

            ' On printing passes maxBottomY keeps the first row's Y and SaveY the last row's; the
            ' frame lines below run between these two values.
            If FirstHere = 0 And printIt = True Then

                maxBottomY = Y

            ElseIf FirstHere = UBound(splitArray) And printIt = True Then
                SaveY = Y
            End If

            ' While the rows are drawn, MatrixTab fixes fTab's tab origin at the cells' left edge;
            ' it is reset to 0 at the end.
            If MatrixTab = 0 Then
                MatrixTab = X
            End If

            fControl(splitArray(FirstHere), printIt, False)

            ' newx tracks the right end of the widest row, which decides where the right frame
            ' goes.
            newx = Math.Max(newx, X)

            Y = Y + gr.MeasureString(splitArray(FirstHere), Font).Height * (CurrentLevels - 1) * 0.5

            If FirstHere < UBound(splitArray) Then
                Y = Y + gr.MeasureString(splitArray(FirstHere), Font).Height
                bottomY = Y
                X = otherX
            End If

        Next

        ' X ends one "{" width past the widest row. Y is put back afterwards so text after the
        ' block continues on the caller's line.
        X = newx + gr.MeasureString("{", Font).Width

        ' bottomY, saveBottomY and SaveRootBottomY only grow and SaveRootTopY only shrinks, so
        ' together they keep the extent of everything drawn so far.
        bottomY = Math.Max(Y + Font.Size * 0.5, bottomY)
        saveBottomY = Math.Max(bottomY, saveBottomY)

        SaveRootBottomY = Math.Max(bottomY, SaveRootBottomY)

        Y = otherY

        SaveRootTopY = Math.Min(SaveRootTopY, topY)


        If printIt = True Then
            Dim shift As Single = 0

            ' "GalmevexFont" gets a 2-wide anti-aliased pen. Other fonts use a 1-wide pen and a
            ' shift of 0.18, which moves the ends of the bar and bracket lines down by that
            ' fraction of the text height.
            Dim newPen As Pen
            If Font.Name = "GalmevexFont" Then
                gr.SmoothingMode = SmoothingMode.AntiAlias

                newPen = New Pen(whichBrush, 2)
            Else

                shift = 0.18
                newPen = New Pen(whichBrush, 1)
            End If

            ' Side bars run from above the first row to below the last row. Mode 1 adds short
            ' inward horizontal ends to make square brackets; mode 4 leaves plain bars.
            If GetMode = 1 Or GetMode = 4 Then
                gr.DrawLine(newPen, otherX - gr.MeasureString("{", Font).Width * 0.5, maxBottomY - gr.MeasureString(getString, Font).Height * (0.2 - shift), otherX - gr.MeasureString("{", Font).Width * 0.5, SaveY + gr.MeasureString(getString, Font).Height * (0.8 + shift))
                If MatrixBoldLevel > 0 Then
                    Dim myHatch As New Drawing2D.HatchBrush(HatchStyle.Horizontal, Color.White, ForeColor)
                    Dim linePen As New Pen(myHatch, 1)
                    Dim shift1 As Integer = 0
                    Dim which As Integer
                    For which = 1 To MatrixBoldLevel
                        ' The hatched separator sits after column MatrixBoldLevel: the widths of
                        ' the first n columns plus the 15-unit gaps between them, then 7 more into
                        ' the next gap. For widths 40 and 30 and level 2, that is 40 + 15 + 30 + 7
                        ' = 92 past otherX.
                        shift1 = shift1 + ArrayOfWidth(which - 1)
                        If which < MatrixBoldLevel Then
                            shift1 = shift1 + 15
                        End If
                    Next

                    Dim XX As Single = otherX + shift1 + 7
                    gr.DrawLine(linePen, XX, maxBottomY - gr.MeasureString(getString, Font).Height * (0.2 - shift), XX, SaveY + gr.MeasureString(getString, Font).Height * (0.8 + shift))
                    linePen.Dispose()
                    myHatch.Dispose()
                End If
                If GetMode = 1 Then
                    gr.DrawLine(newPen, otherX - gr.MeasureString("{", Font).Width * 0.5, maxBottomY - gr.MeasureString(getString, Font).Height * (0.2 - shift), otherX - gr.MeasureString("{", Font).Width * 0.2, maxBottomY - gr.MeasureString(getString, Font).Height * (0.2 - shift))
                    gr.DrawLine(newPen, otherX - gr.MeasureString("{", Font).Width * 0.5, SaveY + gr.MeasureString(getString, Font).Height * (0.8 + shift), otherX - gr.MeasureString("{", Font).Width * 0.2, SaveY + gr.MeasureString(getString, Font).Height * (0.8 + shift))
                End If

                gr.DrawLine(newPen, X - gr.MeasureString("{", Font).Width * 0.5, maxBottomY - gr.MeasureString(getString, Font).Height * (0.2 - shift), X - gr.MeasureString("{", Font).Width * 0.5, SaveY + gr.MeasureString(getString, Font).Height * (0.8 + shift))
                If GetMode = 1 Then
                    gr.DrawLine(newPen, X - gr.MeasureString("{", Font).Width * 0.5, maxBottomY - gr.MeasureString(getString, Font).Height * (0.2 - shift), X - gr.MeasureString("{", Font).Width * 0.8, maxBottomY - gr.MeasureString(getString, Font).Height * (0.2 - shift))
                    gr.DrawLine(newPen, X - gr.MeasureString("{", Font).Width * 0.5, SaveY + gr.MeasureString(getString, Font).Height * (0.8 + shift), X - gr.MeasureString("{", Font).Width * 0.8, SaveY + gr.MeasureString(getString, Font).Height * (0.8 + shift))
                End If
            ElseIf GetMode = 3 Then
                gr.DrawLine(newPen, otherX + ArrayOfWidth(0) + 7, maxBottomY - gr.MeasureString(getString, Font).Height * (0.2 - shift), otherX + ArrayOfWidth(0) + 7, SaveY - gr.MeasureString(getString, Font).Height * (0.18 - shift))

                gr.DrawLine(newPen, otherX + ArrayOfWidth(0) + 7, SaveY - gr.MeasureString(getString, Font).Height * (0.18 - shift), X, SaveY - gr.MeasureString(getString, Font).Height * (0.18 - shift))
            Else
                'Regular matrix
                If getString.IndexOf("/") = -1 Then
                    ' A single-row block is framed with a "{" glyph drawn by fControl, and X is
                    ' saved and restored around the call.
                    startX = X
                    X = otherX - gr.MeasureString("{", Font).Width * 0.8
                    fControl("<Z>{<z>", printIt, False)
                    X = startX
                Else
                    'Draw top of matrix bracket

                    gr.DrawArc(newPen, otherX - gr.MeasureString("{", Font).Width * 0.7, maxBottomY + gr.MeasureString(getString, Font).Height * 0.5 - Font.Size / 2 * 2, Font.Size, Font.Size * 2 * 1, 180, 90)

                    ' Multi-row blocks get a drawn brace: a top arc, a line down to a quarter font
                    ' size above addOffset, a point jutting left at addOffset, and a line down to
                    ' the bottom arc. addOffset is the midpoint between the brace's top and bottom
                    ' ends.
                    addOffset = (maxBottomY + gr.MeasureString(getString, Font).Height * 0.5 + SaveY + gr.MeasureString(getString, Font).Height * 0.4) / 2
                    gr.DrawLine(newPen, otherX - gr.MeasureString("{", Font).Width * 0.7, maxBottomY + gr.MeasureString(getString, Font).Height * 0.5, otherX - gr.MeasureString("{", Font).Width * 0.7, addOffset - Font.Size / 4)
                    gr.DrawLine(newPen, otherX - gr.MeasureString("{", Font).Width * 0.7, addOffset - Font.Size / 4, otherX - gr.MeasureString("{", Font).Width * 0.9, addOffset)
                    gr.DrawLine(newPen, otherX - gr.MeasureString("{", Font).Width * 0.9, addOffset, otherX - gr.MeasureString("{", Font).Width * 0.7, addOffset + Font.Size / 4)
                    gr.DrawLine(newPen, otherX - gr.MeasureString("{", Font).Width * 0.7, addOffset + Font.Size / 4, otherX - gr.MeasureString("{", Font).Width * 0.7, SaveY + gr.MeasureString(getString, Font).Height * 0.4)
                    gr.DrawArc(newPen, otherX - gr.MeasureString("{", Font).Width * 0.7, SaveY + gr.MeasureString(getString, Font).Height * 0.4 - Font.Size / 2 * 2, Font.Size, Font.Size * 2 * 1, 90, 90)

                End If

            End If
            newPen.Dispose()
            gr.SmoothingMode = SmoothingMode.None

        End If

        ' MaxX records the farthest right edge, and only on printing passes.
        If printIt = True Then
            MaxX = Math.Max(MaxX, X)
        End If

        ' Only a font created for a bold-level prefix is disposed; the caller's font is then
        ' restored.
        If Font IsNot SaveFont Then Font.Dispose()
        Font = SaveFont

        MatrixTab = 0
    End Sub

    ''' <summary>
    ''' A value of " " means 92, and a "P" prefix adds the number to X directly. Otherwise X jumps
    ''' to the next stop strictly past it, on a grid whose step is the value, starting at the step
    ''' or at MatrixTab when set. For example, step 92 moves X = 100 or X = 92 to 184, or X = 100 to
    ''' 142 when MatrixTab is 50. A step of 0 does nothing, and X stays put if no stop up to 5000
    ''' lies past it.
    ''' </summary>
    Private Sub fTab(ByVal getString As String, ByVal printIt As Boolean)
        Dim amount As Integer
        If getString = " " Then
            getString = "92"
        End If

        If getString.StartsWith("P") Then
            getString = getString.Remove(0, 1)
            X = X + CInt(getString)
        Else
            amount = CInt(getString)
            If CInt(getString) = 0 Then
                Exit Sub
            End If

            If MatrixTab > 0 Then
                amount = MatrixTab
            End If

            Dim count As Integer
            For count = amount To 5000 Step CInt(getString)
                If X < count Then
                    X = count
                    Exit For
                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' The link target stored in Tag is the text before the first "&lt;I&gt;", while the shown text
    ''' only drops the &lt;I&gt; and &lt;i&gt; tags. A trailing comma, period or semicolon is split
    ''' off and drawn as plain text after the link, half a space later.
    ''' </summary>
    Private Sub fHyperlink(ByVal getString As String, ByVal printIt As Boolean)
        Dim addon As String
        Dim sendLink As String

        sendLink = getString
        If sendLink.IndexOf("<I>") > -1 Then
            sendLink = sendLink.Remove(sendLink.IndexOf("<I>"), sendLink.Length - sendLink.IndexOf("<I>"))
        End If

        getString = getString.Replace("<I>", "").Replace("<i>", "")
        addon = ""
        If getString.EndsWith(",") Or getString.EndsWith(".") Or getString.EndsWith(";") Then
            addon = getString.Substring(getString.Length - 1, 1)
            getString = getString.Remove(getString.Length - 1, 1)
        End If

        ' The LinkLabel is only created when printing, but X advances by the same typographic
        ' width on every pass, so measuring and drawing agree.
        If printIt = True Then

            Dim newLink As New LinkLabel
            newLink.AutoSize = True

            newLink.LinkColor = Color.FromArgb(154, 34, 198)
            newLink.ActiveLinkColor = Color.FromArgb(154, 34, 198)
            newLink.LinkBehavior = LinkBehavior.HoverUnderline
            newLink.Text = getString

            newLink.Tag = sendLink
            newLink.Font = Font
            newLink.Location = New Point(X, Y)
            newLink.BackColor = Color.Transparent

            HyperLinkLocation.Controls.Add(newLink)

            AddHandler newLink.LinkClicked, AddressOf SolvedSpecific.newLink_LinkClicked
        End If

        X = X + gr.MeasureString(getString, Font, 1000, Drawing.StringFormat.GenericTypographic).Width

        If addon.Length > 0 Then
            X = X + gr.MeasureString(" ", Font).Width * 0.5
            fControl(addon, printIt, False)
        End If
        ' A quarter space always follows the link.
        X = X + gr.MeasureString(" ", Font).Width * 0.25


    End Sub

End Class
