''' <summary>
''' Hosts one math document inside the main MDI window. The user types markup in TextBox1, and
''' UpdatePaper rewrites the readable tags into the shorter codes that clsFprint takes, wraps the
''' words into lines by measured width, and paints the page into PictureBox1. EditPaper switches
''' between edit and view mode and sets the parent's toolbar buttons; leaving edit mode renders the
''' page. Each text change not made by undo or redo stores a snapshot in two parallel lists, with
''' UndoRedoLoc indexing both. The font choice is shared with the parent's two combo boxes: it is
''' saved on Deactivate and put back on Activated.
''' </summary>
Public Class frmMathWord
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set by PrintIt and passed to GlobalPrintPage together with the two flags below.
    ''' </summary>
    Public PrintHeader As String = ""
    Public PrintFooter As Boolean = True
    Public PrintHeaderFirstPageOnly As Boolean = True
    ''' <summary>
    ''' Raw text last taken from TextBox1. UpdatePaper returns at once while this is Nothing, so the
    ''' render that SetFontNameSize triggers during Load draws nothing.
    ''' </summary>
    Dim BuildStr As String
    ''' <summary>
    ''' Tagged text with no line wrapping, rebuilt on each render. Printing uses this instead of the
    ''' wrapped string drawn on screen.
    ''' </summary>
    Dim PrintBuildStr As String = ""
    Dim newFprint As New clsFprint
    Dim CanUndo As Boolean = False
    Dim CanRedo As Boolean = False
    ''' <summary>
    ''' A 1x1 surface that exists only to supply a Graphics object for measuring text widths.
    ''' </summary>
    Dim TempBitmap As New Bitmap(1, 1, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
    ''' <summary>
    ''' Default page size. UpdatePaper replaces this bitmap with a taller one when the content needs
    ''' it, and shrinks it back to a height of 749.
    ''' </summary>
    Dim PaperBitmap As New Bitmap(770, 749, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
    ''' <summary>
    ''' Text snapshots for undo and redo. Load seeds index 0 with the empty document.
    ''' PointerArrayList holds the caret position for each entry at the same index.
    ''' </summary>
    Dim WordArrayList As New ArrayList
    Dim PointerArrayList As New ArrayList
    ''' <summary>
    ''' Index of the snapshot currently shown. Everything after it is the redo tail.
    ''' </summary>
    Dim UndoRedoLoc As Integer = 0
    ''' <summary>
    ''' DoingUndo and DoingRedo are set while code assigns TextBox1.Text, so TextChanged does not
    ''' record that assignment as a new snapshot.
    ''' </summary>
    Dim DoingUndo As Boolean = False
    Dim DoingRedo As Boolean = False
    Dim WordFont As New Font("Microsoft Sans Serif", 12)
    Dim WordColor As Color = Color.Black
    ''' <summary>
    ''' Combo indices remembered for this document, because the parent's font combos are shared by
    ''' every open document.
    ''' </summary>
    Dim SelectFont As Integer
    Dim SelectFontSize As Integer
    ''' <summary>
    ''' Mouse position inside the drag box at the moment of the press. The drag handlers measure
    ''' movement from this point.
    ''' </summary>
    Dim AreaX As Integer
    Dim AreaY As Integer
    Dim QI As New frmInsert

    ''' <summary>
    ''' The steps run in this order: read the shared font settings, seed the history, size the page,
    ''' give the renderer its target, set the initial mode, then create the floating insert box.
    ''' </summary>
    Private Sub frmMathWord_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        WoodImage.BackgroundImage = CType(MdiParent, frmMainSolved).WoodImage.BackgroundImage
        SelectFont = CType(MdiParent, frmMainSolved).FlatComboBox3.SelectedIndex
        SelectFontSize = CType(MdiParent, frmMainSolved).FlatComboBox2.SelectedIndex
        ' The size argument is the combo's text converted to Integer, so it is the point size
        ' itself. The index is kept separately in SelectFontSize. This call renders, but BuildStr
        ' is still Nothing, so it returns early.
        SetFontNameSize(SelectFont, CType(MdiParent, frmMainSolved).FlatComboBox2.Text)
        ' Index 0 of the history is the empty document with the caret at 0. UndoText never goes
        ' below this entry.
        WordArrayList.Add("")
        PointerArrayList.Add(0)
        PictureBox1.Size = PaperBitmap.Size
        ' Centres the page horizontally and clamps it at 0, so a window narrower than the page
        ' pins the page to the left edge.
        PictureBox1.Location = New Point(Math.Max(0, (Me.Width - PictureBox1.Width) / 2 - 13), CInt(16))
        ' The renderer is given the page size and the picture box it draws into.
        newFprint.ObjectDimensions.X = PictureBox1.Width
        newFprint.ObjectDimensions.Y = PictureBox1.Height
        newFprint.HyperLinkLocation = PictureBox1
        ' With evalHow left at True, this call toggles the mode once without changing the help
        ' text. The resulting mode depends on whether EditPanel is visible at this point.
        EditPaper(False)

        Me.Text = Me.Tag

        ' QI is a hidden child of this form. Dragging it works through the three handlers attached
        ' below to its DragInsertBox.
        QI.Visible = False
        Me.Controls.Add(QI)
        QI.WhichScreen = 3
        QI.SetupButtons()
        AddHandler QI.DragInsertBox.MouseDown, AddressOf DragInsertBox_MouseDown
        AddHandler QI.DragInsertBox.MouseMove, AddressOf DragInsertBox_MouseMove
        AddHandler QI.DragInsertBox.MouseUp, AddressOf DragInsertBox_MouseUp
        QI.Left = (Me.Width / 2) - (QI.Width / 2)
        QI.Top = 180
        QI.BringToFront()
    End Sub

    Private Sub frmMathWord_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        SetWizText("To edit the document, begin typing in the box.  To convert the text into math notation, click on the arrow under the box.", "Creating_a_Document.htm")
        CType(MdiParent, frmMainSolved).DocPanel.Dock = DockStyle.Fill
        CType(MdiParent, frmMainSolved).DocPanel.Visible = True
        ' Passing evalHow as False keeps the current mode. The call only refreshes the parent's
        ' Edit button, undo and redo buttons and help text, and does not render. With
        ' SetTheWizText True it replaces the help text set just above with the text for the
        ' current mode.
        EditPaper(True, False)
        ' Activated can come before Load (a child shown while the parent is still loading); the
        ' choice is only restored once Load has read it, which also seeds the history.
        If WordArrayList.Count = 0 Then Exit Sub
        CType(MdiParent, frmMainSolved).FlatComboBox3.SelectedIndex = SelectFont
        CType(MdiParent, frmMainSolved).FlatComboBox2.SelectedIndex = SelectFontSize
    End Sub

    Private Sub frmMathWord_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        ' Saves this document's font indices before another document changes the shared combos.
        SelectFont = CType(MdiParent, frmMainSolved).FlatComboBox3.SelectedIndex
        SelectFontSize = CType(MdiParent, frmMainSolved).FlatComboBox2.SelectedIndex
        CType(MdiParent, frmMainSolved).DocPanel.Visible = False
    End Sub

    ''' <summary>
    ''' With evalHow True the call toggles: a visible EditPanel means the form leaves edit mode and
    ''' renders through AddText, a hidden one means it enters edit mode. With evalHow False the
    ''' branch simply matches the current visibility, so the mode stays as it is. AutoScroll is
    ''' turned off while the panels change and turned on again at the end.
    ''' </summary>
    Public Sub EditPaper(ByVal SetTheWizText As Boolean, Optional ByVal evalHow As Boolean = True)
        Panel1.AutoScroll = False
        If EditPanel.Visible = evalHow Then
            CType(MdiParent, frmMainSolved).EditButton.Text = "Edit"
            CType(MdiParent, frmMainSolved).ToolTip1.SetToolTip(CType(MdiParent, frmMainSolved).EditButton, "Edit Mode")
            If SetTheWizText Then SetWizText("To edit the document, click on the <C><I>" & Color.FromArgb(3, 33, 138).ToArgb & "<i>Edit<c> button on the toolbar.", "Creating_a_Document.htm")
            EditPanel.Visible = False
            CType(MdiParent, frmMainSolved).UndoButton.Enabled = False
            CType(MdiParent, frmMainSolved).RedoButton.Enabled = False
            CType(MdiParent, frmMainSolved).InsertButton2.Enabled = False
            CType(MdiParent, frmMainSolved).EraseButton2.Enabled = False
            ' Only a real switch to view mode renders; a refresh with evalHow False does not.
            If evalHow Then AddText()
        Else
            CType(MdiParent, frmMainSolved).EditButton.Text = "View"
            CType(MdiParent, frmMainSolved).ToolTip1.SetToolTip(CType(MdiParent, frmMainSolved).EditButton, "View Mode")
            If SetTheWizText Then SetWizText("To edit the document, begin typing in the box.  To convert the text into math notation, click on the arrow under the box.", "Creating_a_Document.htm")
            EditPanel.Visible = True
            TextBox1.Focus()
            ' Puts the caret at the end of the text so the user can keep typing from there.
            TextBox1.SelectionStart = TextBox1.Text.Length
            ' In edit mode the undo and redo buttons reflect the history flags; in view mode they
            ' are always disabled.
            CType(MdiParent, frmMainSolved).UndoButton.Enabled = CanUndo
            CType(MdiParent, frmMainSolved).RedoButton.Enabled = CanRedo
            CType(MdiParent, frmMainSolved).InsertButton2.Enabled = True
            CType(MdiParent, frmMainSolved).EraseButton2.Enabled = True
        End If
        Splitter1.Visible = EditPanel.Visible
        Panel1.AutoScroll = True
    End Sub

    Private Sub ButtonAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAdd.Click
        ButtonAdd.Refresh()
        AddText()
    End Sub

    ''' <summary>
    ''' Copies the editor text into BuildStr and renders it. Apart from EraseAll, this is the only
    ''' place that feeds BuildStr.
    ''' </summary>
    Public Sub AddText()
        BuildStr = TextBox1.Text
        UpdatePaper()
    End Sub

    ''' <summary>
    ''' Converts the editor text to drawn output in four stages: tag substitution, splitting on
    ''' spaces with per-token FixInput, greedy line wrapping by measured width, and page resizing
    ''' before clsFprint draws. Any exception in these stages shows one generic message. Because the
    ''' Catch does not rethrow, the cursor is always reset afterwards.
    ''' </summary>
    Private Sub UpdatePaper()
        If BuildStr Is Nothing Then Exit Sub
        Cursor = Cursors.WaitCursor
        Dim resultStr As String
        Dim finalArrayList As ArrayList
        Dim ReturnedInt As Integer
        Dim OutputStr As String

        Dim StringArray() As String ' need to hold string not char
        ' Despite its name, the array holds only a space character, so the split happens on spaces
        ' alone. Two spaces in a row produce an empty token.
        Dim CRLF() As Char = New Char() {Microsoft.VisualBasic.ChrW(32)}
        Dim I2 As Integer

        Try
            PictureBox1.BackgroundImage = PictureBox2.Image

            ' Drawing starts 15 pixels from the left at the top of the page, using the current
            ' document font.
            newFprint.X = 15
            newFprint.Y = 0
            newFprint.Font = WordFont
            OutputStr = BuildStr

            ' The spaces around the marker make it a token of its own after the split, so the
            ' equality test in the wrapping loop can find it. Mono's TextBox ends a typed line
            ' with a bare line feed, which counts as a line break too.
            OutputStr = OutputStr.Replace(vbCrLf, vbLf).Replace(vbLf, " <VBCRLF> ") ' line break
            OutputStr = OutputStr.Replace("<TAB>", "<T> <t>") ' tab
            OutputStr = OutputStr.Replace("<Pi>", "`") ' pi
            ' The order of these replacements matters. Braces are wrapped in ignore tags at the
            ' steps that replace "{" and "}", before "÷" becomes "{" and "<Angle>" becomes "}".
            ' The braces produced by those later steps therefore stay bare. Likewise "<Integral>"
            ' is turned into "I[?]" before the general "Integral[" rule runs.
            OutputStr = OutputStr.Replace("<Theta>", "<Z>T<z>")
            OutputStr = OutputStr.Replace("<Infinity>", "<Z>I<z>")
            OutputStr = OutputStr.Replace("<LINE>", " <VBCRLF> ") ' line break
            OutputStr = OutputStr.Replace("<>", "$")
            OutputStr = OutputStr.Replace("+/-", "\")
            OutputStr = OutputStr.Replace("<Congruent>", "@")
            OutputStr = OutputStr.Replace("<Degree>", "<E>o<e>")
            OutputStr = OutputStr.Replace("<Integral>", "I[?]")
            OutputStr = OutputStr.Replace("Integral[", "I[")
            OutputStr = OutputStr.Replace("Sum[", "S[")
            OutputStr = OutputStr.Replace("Limit[", "L[")
            OutputStr = OutputStr.Replace("Matrix[", "M[")
            OutputStr = OutputStr.Replace("Root[", "~[")
            OutputStr = OutputStr.Replace("Root:", "~") 'replace with ~ if root: but not root[   (no need to test)
            OutputStr = OutputStr.Replace("Triangle[", "T[")
            OutputStr = OutputStr.Replace("{", "<X>IGNORE,{<x>")
            OutputStr = OutputStr.Replace("}", "<X>IGNORE,}<x>")
            OutputStr = OutputStr.Replace("÷", "{")
            OutputStr = OutputStr.Replace("–", "-") '150 = –
            OutputStr = OutputStr.Replace("°", "<E>o<e>") '176 = °
            OutputStr = OutputStr.Replace("<Angle>", "}")
            OutputStr = OutputStr.Replace("<Triangle>", "<Z>TRI<z>")
            OutputStr = OutputStr.Replace("<Circle>", "<Z>CIRC<z>")
            OutputStr = OutputStr.Replace("<Parallel>", "<Z>PARA<z>")
            OutputStr = OutputStr.Replace("<Perpendicular>", "<Z>PERP<z>")
            OutputStr = OutputStr.Replace("<Similar>", "<Z>SIM<z>")
            OutputStr = OutputStr.Replace("<Union>", "<Z>U<z>")
            OutputStr = OutputStr.Replace("<Intersection>", "<Z>X<z>")
            ' The colour is stored as the signed ARGB integer of that colour. Full alpha makes it
            ' negative, so "<red>x</red>" becomes "<C><I>-65536<i>x<c>".
            OutputStr = OutputStr.Replace("<red>", "<C><I>" & Color.Red.ToArgb & "<i>")
            OutputStr = OutputStr.Replace("</red>", "<c>")
            OutputStr = OutputStr.Replace("<green>", "<C><I>" & Color.Green.ToArgb & "<i>")
            OutputStr = OutputStr.Replace("</green>", "<c>")
            OutputStr = OutputStr.Replace("<blue>", "<C><I>" & Color.Blue.ToArgb & "<i>")
            OutputStr = OutputStr.Replace("</blue>", "<c>")
            OutputStr = OutputStr.Replace("<purple>", "<C><I>" & Color.Purple.ToArgb & "<i>")
            OutputStr = OutputStr.Replace("</purple>", "<c>")
            OutputStr = OutputStr.Replace("<yellow>", "<C><I>" & Color.Yellow.ToArgb & "<i>")
            OutputStr = OutputStr.Replace("</yellow>", "<c>")
            OutputStr = OutputStr.Replace("<orange>", "<C><I>" & Color.Orange.ToArgb & "<i>")
            OutputStr = OutputStr.Replace("</orange>", "<c>")
            OutputStr = OutputStr.Replace("<brown>", "<C><I>" & Color.Brown.ToArgb & "<i>")
            OutputStr = OutputStr.Replace("</brown>", "<c>")
            OutputStr = OutputStr.Replace("<black>", "<C><I>" & Color.Black.ToArgb & "<i>")
            OutputStr = OutputStr.Replace("</black>", "<c>")
            OutputStr = OutputStr.Replace("<gray>", "<C><I>" & Color.Gray.ToArgb & "<i>")
            OutputStr = OutputStr.Replace("</gray>", "<c>")
            OutputStr = OutputStr.Replace("<cross>", "<X>")
            OutputStr = OutputStr.Replace("</cross>", "<x>")
            OutputStr = OutputStr.Replace("<sub>", "<S>")
            OutputStr = OutputStr.Replace("</sub>", "<s>")
            OutputStr = OutputStr.Replace("<under>", "<U>")
            OutputStr = OutputStr.Replace("</under>", "<u>")
            OutputStr = OutputStr.Replace("<over>", "<U>over,")
            OutputStr = OutputStr.Replace("</over>", "<u>")
            OutputStr = OutputStr.Replace("<bold>", "<Z>BOLD,")
            OutputStr = OutputStr.Replace("</bold>", "<z>")
            OutputStr = OutputStr.Replace("<italic>", "<Z>ITAL,")
            OutputStr = OutputStr.Replace("</italic>", "<z>")
            OutputStr = OutputStr.Replace("<arc>", "<U>arc,")
            OutputStr = OutputStr.Replace("</arc>", "<u>")
            OutputStr = OutputStr.Replace("<fixed>", "<Q>")
            OutputStr = OutputStr.Replace("</fixed>", "<q>")

            OutputStr = OutputStr.Replace("Area[Rectangle,", "A[R,")
            OutputStr = OutputStr.Replace("Area[Circle,", "A[C,")
            OutputStr = OutputStr.Replace("Area[Triangle,", "A[T,")
            OutputStr = OutputStr.Replace("Area[Parallelogram,", "A[P,")
            OutputStr = OutputStr.Replace("Area[Trapezoid,", "A[Z,")
            OutputStr = OutputStr.Replace("Volume[Box,", "V[B,")
            OutputStr = OutputStr.Replace("Volume[Cylinder,", "V[C,")
            OutputStr = OutputStr.Replace("Volume[Cone,", "V[O,")
            OutputStr = OutputStr.Replace("Volume[Pyramid,", "V[P,")
            OutputStr = OutputStr.Replace("Volume[Sphere,", "V[S,")


            finalArrayList = New ArrayList

            ' break string at Chr(32) separator then rebuild string to meet allotted characters
            If OutputStr.StartsWith("<Z>DRAW") Then OutputStr = newFprint.InTagSpaceReplace(OutputStr) ' because I use a Z with a VBCRLF, there could end up being a period at the end of the previous line
            ' From here on, each token is handled separately, so no tag insertion in FixInput sees
            ' across a space. For example, "x^2 + 1" becomes the tokens "x^2", "+" and "1".
            StringArray = OutputStr.Split(CRLF)

            OutputStr = OutputStr.Replace("[SPACE]", " ")
            ' Builds the print text from the fixed tokens, joined again with single spaces and
            ' with no wrapping.
            PrintBuildStr = ""
            For I2 = 0 To StringArray.Length - 1
                StringArray(I2) = FixInput(StringArray(I2))
                PrintBuildStr = PrintBuildStr + StringArray(I2)
                If I2 < StringArray.Length - 1 Then PrintBuildStr = PrintBuildStr + " "
            Next
            PrintBuildStr = PrintBuildStr.Replace("[SPACE]", " ")

            ' restore [SPACES]
            For I2 = 0 To StringArray.Length - 1
                StringArray(I2) = StringArray(I2).Replace("[SPACE]", " ")
            Next
            ' A Graphics object on the 1x1 bitmap, used only for width measurement and disposed
            ' after the loop.
            Dim MeasureGraphics As Graphics = Graphics.FromImage(TempBitmap)
            For I2 = 0 To StringArray.Length - 1
                ' A line is closed when the token is the break marker or when adding the token
                ' would overflow the width. This happens only if CheckZCount accepts the current
                ' line; otherwise the token joins the current line. resultStr starts as Nothing,
                ' which VB concatenation treats as an empty string. Trace: "ab", a line break,
                ' then "cd" gives the tokens "ab", "<VBCRLF>" and "cd", which become the lines "ab
                ' " and "cd " when CheckZCount accepts them.
                If StringArray(I2) = "<VBCRLF>" Or newFprint.checkHorizontalFit(resultStr + StringArray(I2), MeasureGraphics, 10) = False Then
                    If CheckZCount(resultStr) = True Then
                        finalArrayList.Add(resultStr)
                        resultStr = ""
                    End If
                End If
                ' The marker itself is never copied into a line. An empty token from a double
                ' space adds an extra space instead.
                If StringArray(I2) <> "<VBCRLF>" Then
                    If StringArray(I2) = "" Then resultStr = resultStr + " "
                    resultStr = resultStr + StringArray(I2)
                End If
                If resultStr <> "" Then resultStr = resultStr + " "
            Next
            MeasureGraphics.Dispose()
            ' Whatever is left after the last token becomes the final line.
            If resultStr <> "" Then finalArrayList.Add(resultStr)
            ' resultStr is reused as the combined output and starts with a single space.
            resultStr = " "
            For I2 = 0 To finalArrayList.Count - 1
                ' A line that is only whitespace, such as the empty line between two back-to-back
                ' breaks, is written as a line holding a single space.
                If finalArrayList(I2).Trim = "" Then
                    resultStr = resultStr + "<N> <n>"
                Else
                    resultStr &= "<N>" & finalArrayList(I2) & "<n>"
                End If
            Next

            ' returnVertical gives the pixel height the text needs. A taller result grows the page
            ' to that height. A result below 749 on an enlarged page shrinks it to 749. Anything
            ' else keeps the current height. For example, content needing 1200 sets the page to
            ' 1200; a later 900 keeps 1200, and a later 500 drops it to 749.
            ReturnedInt = newFprint.returnVertical(resultStr, WordFont)
            If ReturnedInt > PictureBox1.Height Then
                PaperBitmap = New Bitmap(PaperBitmap.Width, ReturnedInt)
                PictureBox1.Height = ReturnedInt
            Else
                If ReturnedInt < 749 And PictureBox1.Height > 749 Then
                    PaperBitmap = New Bitmap(PaperBitmap.Width, 749)
                    PictureBox1.Height = 749
                End If
            End If
            newFprint.fPrint(resultStr, PictureBox1, PaperBitmap, False)
        Catch ex As Exception
            FMsgBox("An error occurred while creating the document.", vbOKOnly, "Error", 2, False)
        End Try
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs the clsFprint tag passes on one token in a fixed order. An empty token is returned
    ''' unchanged. If the InsertMTags step returns an empty string, the remaining passes are skipped
    ''' and the empty string is the result.
    ''' </summary>
    Private Function FixInput(ByVal getString As String) As String
        FixInput = getString
        If FixInput.Length > 0 Then
            FixInput = newFprint.InsertJTags(newFprint.InsertFTags2(newFprint.InsertAbs(FixInput)))
            FixInput = newFprint.FTagRemoveOutsideParenBrack(FixInput)
            FixInput = newFprint.InsertRTags(FixInput, False)
            FixInput = newFprint.InsertETags(FixInput, False)
            FixInput = newFprint.InsertMTags(FixInput)
            If FixInput = "" Then Exit Function

            FixInput = newFprint.InsertOTags(FixInput, False)
            FixInput = newFprint.InsertSTags(FixInput)
            FixInput = newFprint.InsertNTags(FixInput)
            FixInput = newFprint.AbsCleanup(FixInput)
        End If
    End Function

    ''' <summary>
    ''' Removes this document's entry from the parent's tree by finding the first node under
    ''' Nodes(0).Nodes(3) whose Tag equals this form's Tag. CheckMainPanel is then called on the
    ''' parent.
    ''' </summary>
    Private Sub frmMathWord_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Dim I As Integer
        Dim C1 As TreeNode
        CType(MdiParent, frmMainSolved).DocPanel.Visible = False ' Mono raises no Deactivate for a page that closes
        For I = 0 To CType(MdiParent, frmMainSolved).TreeView1.Nodes(0).Nodes(3).GetNodeCount(False)
            C1 = CType(MdiParent, frmMainSolved).TreeView1.Nodes(0).Nodes(3).Nodes(I)
            If C1.Tag = Me.Tag Then
                CType(MdiParent, frmMainSolved).TreeView1.Nodes(0).Nodes(3).Nodes.Remove(C1)
                Exit For
            End If
        Next I
        CType(MdiParent, frmMainSolved).CheckMainPanel()
    End Sub

    ''' <summary>
    ''' The header has three lines joined by CRLF: a program line, the window title and today's date
    ''' in default string form. It is shown in the print dialog's text box, and that dialog is owned
    ''' by this form.
    ''' </summary>
    Public Sub PrintIt()
        Dim selectPrintDialog As New frmPrint
        PrintHeader = "Galmevex - " & ProductInfo.exeName
        PrintHeader = PrintHeader + vbCrLf + Me.Text
        PrintHeader = PrintHeader & vbCrLf & Date.Today
        selectPrintDialog.Owner = Me
        selectPrintDialog.PrintWhat = "Document"
        selectPrintDialog.TextBox1.Text = PrintHeader
        selectPrintDialog.ShowDialog()
    End Sub
    Public Sub DoPrint()
        GlobalPrintIt(PrintDocument1)
    End Sub
    Public Sub PrintPreview()
        GlobalPrintPreview(PrintDocument1)
    End Sub
    Public Sub PageSetup()
        GlobalPageSetup(PrintDocument1)
    End Sub
    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        GlobalBeginPrint()
    End Sub
    Private Sub PrintDocument1_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.EndPrint
        GlobalEndPrint()
    End Sub
    ''' <summary>
    ''' Prints PrintBuildStr, the unwrapped tagged text, with the current font and colour and the
    ''' header and footer settings held in the public fields.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        GlobalPrintPage(sender, e, WordFont, WordColor, PrintBuildStr, Nothing, PrintHeader, PrintHeaderFirstPageOnly, PrintFooter, False)
    End Sub

    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        SetWordColor()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        EraseAll()
    End Sub
    ''' <summary>
    ''' Asks first. Clearing the box raises TextChanged, which records the empty text as a new
    ''' snapshot, so the erase can be undone. The page is rendered at once in either mode.
    ''' </summary>
    Public Sub EraseAll()
        Dim DeleteMsgBox As MsgBoxResult = FMsgBox("Would you like to erase the document?", vbYesNo, "Erase Document", 0, False)
        If DeleteMsgBox = vbYes Then
            TextBox1.Clear()
            BuildStr = TextBox1.Text
            UpdatePaper()
            TextBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The dialog opens on the current colour and its result is not checked, so cancelling keeps
    ''' the same colour and only renders again. The renderer's ForeColor is updated before the
    ''' render.
    ''' </summary>
    Public Sub SetWordColor()
        ColorDialog1.Color = WordColor
        ColorDialog1.FullOpen = True
        ColorDialog1.ShowDialog()
        WordColor = ColorDialog1.Color
        newFprint.ForeColor = WordColor
        UpdatePaper()
    End Sub

    ''' <summary>
    ''' Index 0 picks the first font, and any other index picks the second. The size menu marks only
    ''' 8, 10, 12, 14 or 16; any other size leaves every size item unchecked. Each call renders the
    ''' page again.
    ''' </summary>
    Public Sub SetFontNameSize(ByVal FontIndex As Integer, ByVal FontSize As Integer)
        If FontIndex = 0 Then
            WordFont = New Font("Microsoft Sans Serif", FontSize)
            MenuItem4.Checked = True
            MenuItem5.Checked = False
        Else
            WordFont = New Font("GalmevexFont", FontSize)
            MenuItem4.Checked = False
            MenuItem5.Checked = True
        End If
        MenuItem6.Checked = False
        MenuItem9.Checked = False
        MenuItem10.Checked = False
        MenuItem11.Checked = False
        MenuItem12.Checked = False
        If FontSize = 8 Then
            MenuItem6.Checked = True
        ElseIf FontSize = 10 Then
            MenuItem9.Checked = True
        ElseIf FontSize = 12 Then
            MenuItem10.Checked = True
        ElseIf FontSize = 14 Then
            MenuItem11.Checked = True
        ElseIf FontSize = 16 Then
            MenuItem12.Checked = True
        End If
        UpdatePaper()
    End Sub

    ''' <summary>
    ''' Uses the same rules as RedoUndoHighlight: undo is enabled above index 0, and redo only when
    ''' snapshots exist after the current one.
    ''' </summary>
    Private Sub ContextMenu2_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenu2.Popup
        If UndoRedoLoc = 0 Then
            MenuItem14.Enabled = False
        Else
            MenuItem14.Enabled = True
        End If
        If UndoRedoLoc >= WordArrayList.Count - 1 Then
            MenuItem15.Enabled = False
        Else
            MenuItem15.Enabled = True
        End If
    End Sub

    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        UndoText()
    End Sub

    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        RedoText()
    End Sub
    Private Sub MenuItem19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem19.Click
        TextBox1.Cut()
    End Sub
    Private Sub MenuItem50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem50.Click
        TextBox1.Copy()
    End Sub
    Private Sub MenuItem51_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem51.Click
        TextBox1.Paste()
    End Sub
    Private Sub MenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem17.Click
        TextBox1.SelectAll()
    End Sub

    ''' <summary>
    ''' Font size is a Single and is converted to Integer here. The parent's combo is set as well,
    ''' so both controls show the same choice.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        SetFontNameSize(0, WordFont.Size)
        CType(MdiParent, frmMainSolved).FlatComboBox3.SelectedIndex = 0
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        SetFontNameSize(1, WordFont.Size)
        CType(MdiParent, frmMainSolved).FlatComboBox3.SelectedIndex = 1
    End Sub

    ''' <summary>
    ''' The size items map to combo indices 0 to 4 for the sizes 8, 10, 12, 14 and 16.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        SetFontNameSize(CType(MdiParent, frmMainSolved).FlatComboBox3.SelectedIndex, 8)
        CType(MdiParent, frmMainSolved).FlatComboBox2.SelectedIndex = 0
    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        SetFontNameSize(CType(MdiParent, frmMainSolved).FlatComboBox3.SelectedIndex, 10)
        CType(MdiParent, frmMainSolved).FlatComboBox2.SelectedIndex = 1
    End Sub

    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        SetFontNameSize(CType(MdiParent, frmMainSolved).FlatComboBox3.SelectedIndex, 12)
        CType(MdiParent, frmMainSolved).FlatComboBox2.SelectedIndex = 2
    End Sub

    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        SetFontNameSize(CType(MdiParent, frmMainSolved).FlatComboBox3.SelectedIndex, 14)
        CType(MdiParent, frmMainSolved).FlatComboBox2.SelectedIndex = 3
    End Sub

    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        SetFontNameSize(CType(MdiParent, frmMainSolved).FlatComboBox3.SelectedIndex, 16)
        CType(MdiParent, frmMainSolved).FlatComboBox2.SelectedIndex = 4
    End Sub

    ''' <summary>
    ''' Records a snapshot for every user edit. Programmatic changes made during undo or redo are
    ''' skipped by the two flags.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        If DoingUndo = False And DoingRedo = False Then
            UndoRedoUpdate()
            RedoUndoHighlight()
        End If
    End Sub

    ''' <summary>
    ''' The flag must be set before Text is assigned, because the assignment raises TextChanged. At
    ''' index 0 nothing changes, and only the button states are refreshed.
    ''' </summary>
    Public Sub UndoText()
        DoingUndo = True
        If UndoRedoLoc > 0 Then
            UndoRedoLoc = UndoRedoLoc - 1
            TextBox1.Text = WordArrayList(UndoRedoLoc)
            TextBox1.SelectionStart = PointerArrayList(UndoRedoLoc)
        End If
        RedoUndoHighlight()
        DoingUndo = False
    End Sub

    ''' <summary>
    ''' Moves forward through the snapshots kept after UndoRedoLoc. At the last entry it only
    ''' refreshes the buttons.
    ''' </summary>
    Public Sub RedoText()
        DoingRedo = True
        If UndoRedoLoc < WordArrayList.Count - 1 Then
            UndoRedoLoc = UndoRedoLoc + 1
            TextBox1.Text = WordArrayList(UndoRedoLoc)
            TextBox1.SelectionStart = PointerArrayList(UndoRedoLoc)
        End If
        RedoUndoHighlight()
        DoingRedo = False
    End Sub

    ''' <summary>
    ''' Example: with three snapshots and UndoRedoLoc at 2, undo is enabled and redo disabled; after
    ''' one undo, at 1, both are enabled.
    ''' </summary>
    Private Sub RedoUndoHighlight()
        If UndoRedoLoc = 0 Then
            CanUndo = False
        Else
            CanUndo = True
        End If
        If UndoRedoLoc >= WordArrayList.Count - 1 Then
            CanRedo = False
        Else
            CanRedo = True
        End If
        CType(MdiParent, frmMainSolved).UndoButton.Enabled = CanUndo
        CType(MdiParent, frmMainSolved).RedoButton.Enabled = CanRedo
    End Sub

    ''' <summary>
    ''' Drops the redo tail before appending, which keeps both lists the same length. Example: five
    ''' entries with UndoRedoLoc at 2 gives I = 2, so entries 3 and 4 are removed, the new text goes
    ''' in at 3, and UndoRedoLoc becomes 3.
    ''' </summary>
    Private Sub UndoRedoUpdate()
        Dim I As Integer
        I = WordArrayList.Count - 1 - UndoRedoLoc
        If I > 0 Then
            WordArrayList.RemoveRange(WordArrayList.Count - I, I)
            PointerArrayList.RemoveRange(PointerArrayList.Count - I, I)
        End If
        WordArrayList.Add(TextBox1.Text)
        PointerArrayList.Add(TextBox1.SelectionStart)
        UndoRedoLoc = WordArrayList.Count - 1
    End Sub

    ''' <summary>
    ''' The selected text is deleted under the undo flag, so only the insert that follows records a
    ''' snapshot, holding the final text. Callers read SelectedText before this runs, which lets
    ''' them wrap it. The caret ends at the old selection start plus Spacer.
    ''' </summary>
    Private Sub InsertText(ByVal getStr As String, ByVal Spacer As Integer)
        Dim SelectionStart As Integer = TextBox1.SelectionStart
        If TextBox1.SelectedText <> "" Then
            DoingUndo = True
            TextBox1.Text = TextBox1.Text.Remove(SelectionStart, TextBox1.SelectedText.Length)
            DoingUndo = False
        End If
        TextBox1.Text = TextBox1.Text.Insert(SelectionStart, getStr)
        TextBox1.SelectionStart = (SelectionStart + Spacer)
    End Sub

    Private Sub MenuItem55_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem55.Click
        QuickInsert()
    End Sub
    Public Sub QuickInsert()
        If QI.Visible = True Then
            QI.Visible = False
        Else
            QI.Visible = True
        End If
    End Sub

    Private Sub MenuItem57_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem57.Click
        ' Example: with "ab" selected at position 4, this inserts "(ab)/()" and puts the caret at
        ' 5, just after the opening parenthesis.
        InsertText("(" + TextBox1.SelectedText + ")/()", 1)
    End Sub

    Private Sub MenuItem21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem21.Click
        InsertText("|" + TextBox1.SelectedText + "|", 1)
    End Sub

    Private Sub MenuItem58_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem58.Click
        ' An empty or whitespace-only selection inserts a bare caret character, "^", instead of
        ' wrapping the selection.
        If TextBox1.SelectedText.Trim = "" Then
            InsertText("^", 1)
        Else
            InsertText("^(" + TextBox1.SelectedText + ")", 1)
        End If
    End Sub

    Private Sub MenuItem59_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem59.Click
        If TextBox1.SelectedText.Trim = "" Then
            InsertText("Root[?]", 5)
        Else
            ' Putting the caret at 5 plus the selection length lands it just before "]". For
            ' example, "x+1" gives "Root[x+1]" with the caret at 8.
            InsertText("Root[" + TextBox1.SelectedText + "]", 5 + TextBox1.SelectedText.Length)
        End If
    End Sub

    Private Sub MenuItem60_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem60.Click
        If TextBox1.SelectedText.Trim = "" Then
            ' An offset of 5 puts the caret on the first "?", directly after "Root:".
            InsertText("Root:?:[?]", 5)
        Else
            InsertText("Root:?:[" + TextBox1.SelectedText + "]", 5)
        End If
    End Sub

    Private Sub MenuItem62_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem62.Click
        InsertText(">=", 2)
    End Sub

    Private Sub MenuItem63_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem63.Click
        InsertText("<=", 2)
    End Sub

    Private Sub MenuItem64_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem64.Click
        InsertText("<Pi>", 4)
    End Sub
    Private Sub MenuItem22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem22.Click
        InsertText("<Theta>", 7)
    End Sub
    Private Sub MenuItem25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem25.Click
        InsertText("<Infinity>", 10)
    End Sub
    Private Sub MenuItem32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem32.Click
        InsertText("<Union>", 7)
    End Sub

    Private Sub MenuItem33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem33.Click
        InsertText("<Intersection>", 14)
    End Sub
    Private Sub MenuItem70_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem70.Click
        InsertText("<>", 2)
    End Sub
    Private Sub MenuItem71_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem71.Click
        InsertText("+/-", 3)
    End Sub

    Private Sub MenuItem72_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem72.Click
        InsertText("÷", 1)
    End Sub

    Private Sub MenuItem73_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem73.Click
        InsertText("<Congruent>", 11)
    End Sub

    Private Sub MenuItem74_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem74.Click
        InsertText("<Degree>", 8)
    End Sub
    Private Sub MenuItem75_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem75.Click
        InsertText("<Angle>", 7)
    End Sub

    Private Sub MenuItem83_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem83.Click
        InsertText("<TAB>", 5)
    End Sub

    Private Sub MenuItem84_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem84.Click
        InsertText("<PAGE>", 6)
    End Sub

    ''' <summary>
    ''' For each wrapping tag, Spacer equals the length of the opening tag, so the caret lands just
    ''' after it, before the wrapped text.
    ''' </summary>
    Private Sub MenuItem78_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem78.Click
        InsertText("<cross>" + TextBox1.SelectedText + "</cross>", 7)
    End Sub

    Private Sub MenuItem95_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem95.Click
        InsertText("<bold>" + TextBox1.SelectedText + "</bold>", 6)
    End Sub

    Private Sub MenuItem96_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem96.Click
        InsertText("<italic>" + TextBox1.SelectedText + "</italic>", 8)
    End Sub

    Private Sub MenuItem79_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem79.Click
        InsertText("<sub>" + TextBox1.SelectedText + "</sub>", 5)
    End Sub

    Private Sub MenuItem80_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem80.Click
        InsertText("<under>" + TextBox1.SelectedText + "</under>", 7)
    End Sub

    Private Sub MenuItem31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem31.Click
        InsertText("<over>" + TextBox1.SelectedText + "</over>", 6)
    End Sub
    Private Sub MenuItem93_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem93.Click
        InsertText("<arc>" + TextBox1.SelectedText + "</arc>", 5)
    End Sub

    Private Sub MenuItem66_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem66.Click
        InsertText("<fixed>" + TextBox1.SelectedText + "</fixed>", 7)
    End Sub

    ''' <summary>
    ''' Blank or whitespace-only names are ignored. A new name updates both the window title and the
    ''' first tree node whose Tag matches this form.
    ''' </summary>
    Private Sub MenuItem24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem24.Click
        Dim NewName As String
        NewName = FInputBox("Enter document name:", "Rename Document", 0, False, Me.Text)
        If NewName.Trim <> "" Then
            Me.Text = NewName
            Dim I As Integer
            Dim C1 As TreeNode
            For I = 0 To CType(MdiParent, frmMainSolved).TreeView1.Nodes(0).Nodes(3).GetNodeCount(False)
                C1 = CType(MdiParent, frmMainSolved).TreeView1.Nodes(0).Nodes(3).Nodes(I)
                If C1.Tag = Me.Tag Then
                    CType(MdiParent, frmMainSolved).TreeView1.Nodes(0).Nodes(3).Nodes(I).Text = Me.Text
                    Exit For
                End If
            Next I
        End If
    End Sub

    Private Sub MenuItem68_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem68.Click
        InsertText("<red>" + TextBox1.SelectedText + "</red>", 5)
    End Sub

    Private Sub MenuItem69_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem69.Click
        InsertText("<green>" + TextBox1.SelectedText + "</green>", 7)
    End Sub

    Private Sub MenuItem76_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem76.Click
        InsertText("<blue>" + TextBox1.SelectedText + "</blue>", 6)
    End Sub

    Private Sub MenuItem82_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem82.Click
        InsertText("<purple>" + TextBox1.SelectedText + "</purple>", 8)
    End Sub

    Private Sub MenuItem85_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem85.Click
        InsertText("<yellow>" + TextBox1.SelectedText + "</yellow>", 8)
    End Sub

    Private Sub MenuItem86_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem86.Click
        InsertText("<orange>" + TextBox1.SelectedText + "</orange>", 8)
    End Sub

    Private Sub MenuItem87_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem87.Click
        InsertText("<brown>" + TextBox1.SelectedText + "</brown>", 7)
    End Sub

    Private Sub MenuItem88_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem88.Click
        InsertText("<black>" + TextBox1.SelectedText + "</black>", 7)
    End Sub

    Private Sub MenuItem89_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem89.Click
        InsertText("<gray>" + TextBox1.SelectedText + "</gray>", 6)
    End Sub

    Private Sub MenuItem23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem23.Click
        ' Copies the rendered page image. Passing True keeps the clipboard data after the program
        ' exits.
        Clipboard.SetDataObject(PictureBox1.BackgroundImage, True)
    End Sub

    Private Sub MenuItem27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem27.Click
        Try
            With SaveFileDialog1
                .FileName = Me.Text
                .Filter = "Windows Bitmap (*.bmp)|*.bmp|Graphics Interchange Object (*.gif)|*.gif|JPEG File Interchange Object (*.jpg)|*.jpg|Portable Network Graphics (*.png)|*.png|Tagged Image File Format (*.tif)|*.tif"
                ' The format is chosen from the lowercase extension at the end of the chosen name.
                ' A name ending in anything else matches no branch, and nothing is written.
                ' Failures are shown as the exception's message.
                If .ShowDialog() = DialogResult.OK Then
                    If .FileName.EndsWith(".bmp") Then
                        PictureBox1.BackgroundImage.Save(.FileName, System.Drawing.Imaging.ImageFormat.Bmp)
                    ElseIf .FileName.EndsWith(".gif") Then
                        PictureBox1.BackgroundImage.Save(.FileName, System.Drawing.Imaging.ImageFormat.Gif)
                    ElseIf .FileName.EndsWith(".jpg") Then
                        PictureBox1.BackgroundImage.Save(.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)
                    ElseIf .FileName.EndsWith(".png") Then
                        PictureBox1.BackgroundImage.Save(.FileName, System.Drawing.Imaging.ImageFormat.Png)
                    ElseIf .FileName.EndsWith(".tif") Then
                        PictureBox1.BackgroundImage.Save(.FileName, System.Drawing.Imaging.ImageFormat.Tiff)
                    End If

                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Public Sub CenterPage()
        ' Uses the same centring rule as Load, for when the window is resized.
        PictureBox1.Location = New Point(Math.Max(0, (Me.Width - PictureBox1.Width) / 2 - 13), CInt(16))
    End Sub

    Private Sub DragInsertBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If (e.Button And MouseButtons.Left) <> 0 Then
            AreaX = e.X
            AreaY = e.Y
        End If
    End Sub

    Private Sub DragInsertBox_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' The box moves with the pointer, so the offset from the press point stays the movement
        ' amount. AutoScroll is off during the drag so that moving the box does not scroll the
        ' form.
        If (e.Button And MouseButtons.Left) <> 0 Then
            AutoScroll = False
            QI.Left = QI.Left + e.X - AreaX
            QI.Top = QI.Top + e.Y - AreaY
            Update()
        End If
    End Sub

    ''' <summary>
    ''' Clamps the box on drop so that its top-left corner stays at least 110 pixels from the right
    ''' edge and 22 pixels from the bottom. For example, a drop at Left 750 in an 800-pixel client
    ''' area becomes 690.
    ''' </summary>
    Private Sub DragInsertBox_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If QI.Left < 0 Then QI.Left = 0
        If QI.Top < 0 Then QI.Top = 0
        If QI.Left > ClientSize.Width - 110 Then QI.Left = ClientSize.Width - 110
        If QI.Top > ClientSize.Height - 22 Then QI.Top = ClientSize.Height - 22
        AutoScroll = True
    End Sub

    ''' <summary>
    ''' The editor gets focus first so that its selection is current. The selection is handed to QI
    ''' before InsertText replaces it.
    ''' </summary>
    Public Sub QIClick(ByVal getStr As String, ByVal getSpace As Integer, ByVal getDescription As String)
        TextBox1.Focus()
        QI.StartText = TextBox1.SelectedText
        InsertText(getStr, getSpace)
    End Sub

    ''' <summary>
    ''' When hidden, the box is parked at the bottom-left in a 22-pixel strip; otherwise it returns
    ''' to the centred position used in Load.
    ''' </summary>
    Public Sub QIAutoHide(ByVal isHidden As Boolean)
        If isHidden Then
            QI.Left = 0
            QI.Top = ClientSize.Height - 22
        Else
            QI.Left = (Me.Width / 2) - (QI.Width / 2)
            QI.Top = 180
        End If
    End Sub
End Class
