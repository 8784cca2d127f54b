' Turns typed problem text into the tagged markup that newfPrint draws, and handles the problem
' window's context-menu actions around it: clipboard copy and paste, undo and redo of the input
' string, renaming, option toggles, printing, and copying or saving page images. Edits pass
' through TextBox4 on the parent frmMainSolved, are mirrored into BuildStr and PointerLocation,
' and are redrawn by UpdateInput; PasteProblem then records the new state with UndoRedoUpdate.
' Undo history is kept in the parallel lists WordArrayList and PointerArrayList, indexed by
' UndoRedoLoc, and the two lists must stay the same length. Printing reuses FixInput to format the
' problem line before appending each solved step. Many branches depend on the ProductInfo subject
' flags.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Drawing.Printing

Partial Public Class frmPaper
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs in two phases: a plain-text pass that maps words to single-character codes, then a
    ''' chain of newfPrint tag inserters. Nested calls run innermost first, so the order is
    ''' InsertAbs, InsertQMarks, InsertFTags, InsertJTags, optionally FTagRemoveOutsideParenBrack,
    ''' InsertRTags, InsertETags, InsertMTags (skipped for chemistry), then InsertCTags. If any step
    ''' throws, a message box is shown and the caller gets whatever value FixInput held when the
    ''' exception occurred. The method also refreshes the SetWizText prompt when the drawing surface
    ''' is hidden.
    ''' </summary>
    Public Function FixInput(ByVal getString As String, Optional ByVal CheckFinal As Boolean = False, Optional ByVal RemoveFTagParen As Boolean = True) As String
        Try
            FixInput = getString
            ' CheckFinalString runs first only when CheckFinal is set; PrintDocument1_PrintPage
            ' leaves it off.
            If CheckFinal Then FixInput = newfPrint.CheckFinalString(FixInput)
            If FixInput.Length > 0 Then
                ' "sqrt" must be replaced before "sqr". For "sqrt(4)" this order gives "~(4)",
                ' while the reverse order would leave "~t(4)".
                FixInput = FixInput.Replace("sqrt", "~").Replace("sqr", "~")
                ' For calculus only, the 1 in "_x1=" is wrapped in subscript tags.
                If ProductInfo.isCalculus Then FixInput = FixInput.Replace("_x1=", "_x<S>1<s>=")
                If Not ProductInfo.isChemistry Then
                    ' Word operators become the bare letters O and U. For example, "AandB" becomes
                    ' "AOB", and the letter pass below can later wrap that O in <Z> tags.
                    FixInput = FixInput.Replace("and", "O") 'intersection
                    FixInput = FixInput.Replace("or", "U") 'union
                    FixInput = FixInput.Replace("Pi", "`").Replace("pi", "`")
                End If
                ' RemoveFTagParen decides whether FTagRemoveOutsideParenBrack runs between
                ' InsertJTags and InsertRTags. Chemistry drops InsertMTags and adds a final
                ' InsertVTags2 pass.
                If RemoveFTagParen Then
                    If Not ProductInfo.isChemistry Then
                        FixInput = newfPrint.InsertCTags(newfPrint.InsertMTags(newfPrint.InsertETags(newfPrint.InsertRTags(newfPrint.FTagRemoveOutsideParenBrack(newfPrint.InsertJTags(newfPrint.InsertFTags(newfPrint.InsertQMarks(newfPrint.InsertAbs(FixInput)), True, True))), True), True)))
                    Else
                        FixInput = newfPrint.InsertCTags(newfPrint.InsertETags(newfPrint.InsertRTags(newfPrint.FTagRemoveOutsideParenBrack(newfPrint.InsertJTags(newfPrint.InsertFTags(newfPrint.InsertQMarks(newfPrint.InsertAbs(FixInput)), True, True))), True), True))
                        FixInput = newfPrint.InsertVTags2(FixInput)
                    End If
                Else
                    If Not ProductInfo.isChemistry Then
                        FixInput = newfPrint.InsertCTags(newfPrint.InsertMTags(newfPrint.InsertETags(newfPrint.InsertRTags(newfPrint.InsertJTags(newfPrint.InsertFTags(newfPrint.InsertQMarks(newfPrint.InsertAbs(FixInput)), True, True)), True), True)))
                    Else
                        FixInput = newfPrint.InsertCTags(newfPrint.InsertETags(newfPrint.InsertRTags(newfPrint.InsertJTags(newfPrint.InsertFTags(newfPrint.InsertQMarks(newfPrint.InsertAbs(FixInput)), True, True)), True), True))
                    End If
                End If
                ' The second phase is skipped when the tag chain returned an empty string.
                If FixInput <> "" Then
                    FixInput = newfPrint.InsertOTags(FixInput, True)
                    FixInput = newfPrint.InsertSTags(FixInput)
                    FixInput = newfPrint.InsertNTags(FixInput)
                    FixInput = newfPrint.AbsCleanup(FixInput)

                    ' Existing <I>, <U> and <O> tags are swapped for placeholders so that the
                    ' bare-letter replacements below don't rewrite the letters inside them. The
                    ' placeholders use only X, Y and Z, none of which are target letters.
                    FixInput = FixInput.Replace("<I>", "<ZZZ>")
                    FixInput = FixInput.Replace("<U>", "<YYY>")
                    FixInput = FixInput.Replace("<O>", "<XXX>")

                    ' Single letters are wrapped as symbols only for products that are none of
                    ' chemistry, economics or statistics.
                    If Not ProductInfo.isChemistry Then
                        If Not ProductInfo.isEconomics Then
                            If Not ProductInfo.isStatistics Then
                                If ProductInfo.isLinearAlgebra Then
                                    FixInput = FixInput.Replace("<L>", "<WWW>")
                                    FixInput = FixInput.Replace("L", "<Z>L<z>")
                                    FixInput = FixInput.Replace("<WWW>", "<L>")
                                Else
                                    FixInput = FixInput.Replace("I", "<Z>I<z>").Replace("T", "<Z>T<z>")
                                End If
                                FixInput = FixInput.Replace("U", "<Z>U<z>").Replace("O", "<Z>X<z>")
                            End If
                        End If
                    End If

                    ' The placeholders are restored only after all letter wrapping is finished, so
                    ' the restored tags are never rewritten.
                    FixInput = FixInput.Replace("<XXX>", "<O>")
                    FixInput = FixInput.Replace("<YYY>", "<U>")
                    FixInput = FixInput.Replace("<ZZZ>", "<I>")

                    ' InsertSubscript runs after the restore, so it sees the original <I>, <U> and
                    ' <O> tags.
                    FixInput = newfPrint.InsertSubscript(FixInput)

                    ' Greek names are wrapped as symbols, and "xbar" becomes an over-bar x. When
                    ' mu or sigma is directly followed by x-bar, the bar moves into a subscript:
                    ' "muxbar" becomes "<Z>mu<z><U>over,x<u>" and then
                    ' "<Z>mu<z><S><U>over,x<u><s>".
                    If ProductInfo.isStatistics Or ProductInfo.isFiniteMath Then
                        FixInput = FixInput.Replace("alpha", "<Z>alpha<z>")
                        FixInput = FixInput.Replace("mu", "<Z>mu<z>")
                        FixInput = FixInput.Replace("sigma", "<Z>sigma<z>")
                        FixInput = FixInput.Replace("xbar", "<U>over,x<u>")
                        FixInput = FixInput.Replace("<Z>mu<z><U>over,x<u>", "<Z>mu<z><S><U>over,x<u><s>")
                        FixInput = FixInput.Replace("<Z>sigma<z><U>over,x<u>", "<Z>sigma<z><S><U>over,x<u><s>")

                        ' Handles permutation and combination notation. P is used when present,
                        ' otherwise C. The text is reformatted only when that letter appears
                        ' exactly once, so Split gives two parts, and both sides are numeric or
                        ' empty once ampersands and <E> tags are stripped. For example, "5P3"
                        ' gives "<S>5<s>P<S>3<s>", while "P3" gives "<S><C>?<c><s>P<S>3<s>" plus
                        ' an explanation asking for the missing value.
                        If (FixInput.IndexOf("P") > -1) Or (FixInput.IndexOf("C") > -1) Then

                            Dim x() As String
                            Dim firstStr As String
                            Dim secondStr As String
                            Dim letterStr As String

                            If FixInput.IndexOf("P") > -1 Then letterStr = "P"
                            If IsNothing(letterStr) Then letterStr = "C"

                            x = Split(FixInput, letterStr)

                            If x.Length = 2 Then
                                firstStr = x(0).Replace("&", "")
                                secondStr = x(1).Replace("&", "")

                                If IsNumeric(firstStr) Or firstStr = "" Then
                                    If IsNumeric(secondStr.Replace("<E>", "").Replace("<e>", "")) Or secondStr = "" Then
                                        If x(0) = "" Then x(0) = "<C>?<c>"
                                        If x(1) = "" Then x(1) = "<C>?<c>"
                                        FixInput = "<S>" & x(0) & "<s>" + letterStr + "<S>" & x(1).Replace("<E>", "").Replace("<e>", "") & "<s>"
                                        If FixInput.IndexOf("?") > -1 Then newfPrint.AddExplanation(" - A value is needed at <C>?<c>")
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            ' The prompt is updated only when the drawing surface is hidden. With no pending
            ' explanation, it points to the Answer button when there is input and to the Example
            ' button when there is none, and it clears WizExtraSteps. With an explanation, it
            ' shows the formatted input in black followed by that explanation.
            If Not DrawSurface.Visible Then
                If newfPrint.Explanation.Trim = "" Then
                    If FixInput <> "" Then
                        SetWizText("To calculate the answer, click on the <C><I>" & Color.FromArgb(CInt(3), CInt(33), CInt(138)).ToArgb & "<i>Answer<c> button on the toolbar, or press <C><I>" & Color.FromArgb(CInt(3), CInt(33), CInt(138)).ToArgb & "<i>Enter<c>.", "Entering_a_Problem.htm")
                    Else
                        SetWizText("You can view example problems by clicking the <C><I>" & Color.FromArgb(CInt(3), CInt(33), CInt(138)).ToArgb & "<i>Example<c> button on the toolbar.", "Entering_a_Problem.htm")
                    End If
                    WizExtraSteps = ""
                Else
                    SetWizText("<C><I>" & Color.Black.ToArgb & "<i>" & FixInput & "<c> <VBCRLF> " & newfPrint.Explanation, "Entering_a_Problem.htm#Using_the_Keyboard")
                End If
            End If
        Catch ex As Exception
            FMsgBox("An error occurred during input.", MsgBoxStyle.OkOnly, "Input Error", 2, False)
        End Try

    End Function

    ''' <summary>
    ''' Each tick alternates BlinkerStr between its two caret strings and redraws the input from
    ''' TextBox4's text and caret position.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        If BlinkerStr = "<P>|<p>" Then
            BlinkerStr = "<P>W|<p>"
        Else
            BlinkerStr = "<P>|<p>"
        End If
        UpdateInput(CType(MdiParent, frmMainSolved).TextBox4.Text, CType(MdiParent, frmMainSolved).TextBox4.SelectionStart, False, False, True)
    End Sub

#Region "Special Characters"
#Region "Copy & Paste"
    Private Sub MenuItem29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem29.Click
        CopyProblem()
    End Sub

    ''' <summary>
    ''' Converts internal codes to readable characters: "{" to "÷", "^o" to "°", and en dash to
    ''' hyphen. PasteProblem performs the reverse mappings.
    ''' </summary>
    Public Sub CopyProblem()
        Clipboard.SetDataObject(BuildStr.Replace("{", "÷").Replace("^o", "°").Replace("–", "-"), True)
    End Sub

    Private Sub MenuItem30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem30.Click
        CopyAnswer()
    End Sub

    ''' <summary>
    ''' Copies only the final step, results(stepCount), after converting it with FprintToInput.
    ''' </summary>
    Public Sub CopyAnswer()
        Clipboard.SetDataObject(FprintToInput(NewProb.results(NewProb.results.stepCount)), True)
    End Sub

    Private Sub MenuItem31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem31.Click
        CopyAll()
    End Sub

    ''' <summary>
    ''' Joins steps 0 through stepCount with a blank line between them. When gShowPaperExplanation
    ''' is set, each step after the first is preceded by its explanation line. For stepCount = 2 the
    ''' text is step0, blank line, expl1, step1, blank line, expl2, step2.
    ''' </summary>
    Public Sub CopyAll()
        Dim allStr As String
        Dim i As Integer
        For i = 0 To NewProb.results.stepCount
            If i > 0 AndAlso gShowPaperExplanation Then
                allStr &= NewProb.results.explText(i)
                allStr &= vbCrLf
            End If
            allStr &= NewProb.results(i)
            If i < NewProb.results.stepCount Then
                allStr &= vbCrLf
                allStr &= vbCrLf
            End If
        Next
        Clipboard.SetDataObject(FprintToInput(allStr), True)
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        PasteProblem()
    End Sub

    Public Sub PasteProblem()
        Try
            ' Clipboard content that has no text format yields Nothing, which is treated as an
            ' empty paste.
            Dim pasteStr As String = CStr(Clipboard.GetDataObject().GetData(DataFormats.StringFormat, True))
            If pasteStr Is Nothing Then pasteStr = ""
            ' Spaces are kept only for chemistry, finite math and economics.
            If Not ProductInfo.isChemistry And Not ProductInfo.isFiniteMath And Not ProductInfo.isEconomics Then pasteStr = pasteStr.Replace(" ", "")
            pasteStr = pasteStr.Replace(vbCrLf, "").Replace(vbTab, "")
            pasteStr = pasteStr.Replace("÷", "{")
            pasteStr = pasteStr.Replace("–", "-")
            pasteStr = pasteStr.Replace("°", "^o")
            ' Ampersands are removed before the conversions below. The <Z>T<z> and <Z>I<z> forms
            ' that FixInput produces are unwrapped to bare letters, and named tags such as <Angle>
            ' map to their single-character codes.
            pasteStr = pasteStr.Replace("&", "")
            pasteStr = pasteStr.Replace("<Z>T<z>", "T")
            pasteStr = pasteStr.Replace("<Z>I<z>", "I")
            pasteStr = pasteStr.Replace("<Angle>", "}")
            pasteStr = pasteStr.Replace("<Congruent>", "@")
            pasteStr = pasteStr.Replace("<Union>", "U")
            pasteStr = pasteStr.Replace("<Intersection>", "O")
            pasteStr = pasteStr.Replace("<Theta>", "T")
            pasteStr = pasteStr.Replace("<Infinity>", "I")
            ' Pasted text is capped at 300 characters. Passing its length as Spacer leaves the
            ' caret just after it, and UndoRedoUpdate then records the result as a new undo state.
            ' Any exception abandons the paste without a message.
            If pasteStr.Length > 300 Then pasteStr = pasteStr.Substring(0, 300)
            InsertText(pasteStr, pasteStr.Length)
            UndoRedoUpdate()
        Catch ex As Exception
        End Try
    End Sub
#End Region
#End Region

#Region "Undo/Redo"
    ''' <summary>
    ''' Writes BuildStr into TextBox4 and sets the caret, raising IsEditing only for the duration of
    ''' that programmatic change. It then redraws the input and refreshes the subject list. The text
    ''' written comes from BuildStr, so callers set BuildStr first.
    ''' </summary>
    Private Sub ModifyString(ByVal getString As String, ByVal getStart As Integer)
        CType(MdiParent, frmMainSolved).IsEditing = True
        CType(MdiParent, frmMainSolved).TextBox4.Text = BuildStr
        CType(MdiParent, frmMainSolved).TextBox4.SelectionStart = getStart
        CType(MdiParent, frmMainSolved).IsEditing = False
        UpdateInput(BuildStr, getStart, False, False, False)
        CType(MdiParent, frmMainSolved).PopulateSubjects(False)
    End Sub

    ''' <summary>
    ''' In drawing mode, undo goes to the drawing history when UndoButton2 is enabled. Otherwise it
    ''' steps UndoRedoLoc back by one and restores the string and caret stored at that index; at
    ''' index 0 nothing changes. CheckUndoRedo runs in every case.
    ''' </summary>
    Public Sub UndoWord()
        If DrawSurface.Visible Then
            If CType(MdiParent, frmMainSolved).UndoButton2.Enabled Then UndoDraw()
        Else
            If UndoRedoLoc > 0 Then
                UndoRedoLoc = UndoRedoLoc - 1
                BuildStr = CStr(WordArrayList(UndoRedoLoc))
                PointerLocation = CInt(PointerArrayList(UndoRedoLoc))
                ModifyString(BuildStr, PointerLocation)
            End If
        End If
        CheckUndoRedo()
    End Sub

    ''' <summary>
    ''' Mirrors UndoWord: redo only moves forward while a later entry exists in WordArrayList.
    ''' </summary>
    Public Sub RedoWord()
        If DrawSurface.Visible Then
            If CType(MdiParent, frmMainSolved).RedoButton2.Enabled Then RedoDraw()
        Else
            If UndoRedoLoc < WordArrayList.Count - 1 Then
                UndoRedoLoc = UndoRedoLoc + 1
                BuildStr = CStr(WordArrayList(UndoRedoLoc))
                PointerLocation = CInt(PointerArrayList(UndoRedoLoc))
                ModifyString(BuildStr, PointerLocation)
            End If
        End If
        CheckUndoRedo()
    End Sub

    ''' <summary>
    ''' Records BuildStr and PointerLocation as the newest history entry, first discarding any redo
    ''' entries beyond UndoRedoLoc. Example: with 5 entries and UndoRedoLoc = 2, removeCount is 2,
    ''' so indices 3 and 4 are dropped, the new state lands at index 3 and UndoRedoLoc becomes 3.
    ''' Both lists are trimmed and appended together so they stay aligned.
    ''' </summary>
    Public Sub UndoRedoUpdate()
        Dim removeCount As Integer = WordArrayList.Count - 1 - UndoRedoLoc
        If removeCount > 0 Then
            WordArrayList.RemoveRange(WordArrayList.Count - removeCount, removeCount)
            PointerArrayList.RemoveRange(PointerArrayList.Count - removeCount, removeCount)
        End If
        WordArrayList.Add(BuildStr)
        PointerArrayList.Add(PointerLocation)
        UndoRedoLoc = WordArrayList.Count - 1
        CheckUndoRedo()
    End Sub
#End Region

#Region "Paste Insert"
	''' <summary>
	''' Inserts getStr at TextBox4's caret and moves the caret Spacer characters past the old start,
	''' keeping PointerLocation equal to it. IsEditing brackets the programmatic text change. The
	''' input is then redrawn, ChildPencil.SetPencilImageWrite is called and the subject list is
	''' refreshed.
	''' </summary>
	Private Sub InsertText(ByVal getStr As String, ByVal Spacer As Integer)
		Dim oldStart As Integer = CType(MdiParent, frmMainSolved).TextBox4.SelectionStart
        CType(MdiParent, frmMainSolved).IsEditing = True
        CType(MdiParent, frmMainSolved).TextBox4.Text = CType(MdiParent, frmMainSolved).TextBox4.Text.Insert(CType(MdiParent, frmMainSolved).TextBox4.SelectionStart, getStr)
        CType(MdiParent, frmMainSolved).TextBox4.SelectionStart = oldStart + Spacer
        CType(MdiParent, frmMainSolved).IsEditing = False
		PointerLocation = oldStart + Spacer

		UpdateInput(CType(MdiParent, frmMainSolved).TextBox4.Text, CType(MdiParent, frmMainSolved).TextBox4.SelectionStart, True, False, True)
		ChildPencil.SetPencilImageWrite()
        CType(MdiParent, frmMainSolved).PopulateSubjects(False)
	End Sub
#End Region

#Region "Quick Insert"
    Private Sub MenuItem25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem25.Click
        QuickInsert()
    End Sub
#End Region

    ''' <summary>
    ''' Toggles QI's visibility and keeps MenuItem25's check mark matching it.
    ''' </summary>
    Public Sub QuickInsert()
        If QI.Visible Then
            QI.Visible = False
            MenuItem25.Checked = False
        Else
            QI.Visible = True
            MenuItem25.Checked = True
        End If
    End Sub

#Region "Rename Problem"

    ''' <summary>
    ''' Blank or whitespace-only names are ignored. The new title is also written to the first node
    ''' under TreeView1.Nodes(0).Nodes(0) whose Tag equals this form's Tag, and the input is then
    ''' redrawn.
    ''' </summary>
    Private Sub MenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem16.Click
        Dim aPrompt As String = FInputBox("Enter problem name:", "Rename Problem", 0, False, Me.Text)
        If aPrompt.Trim <> "" Then
            Me.Text = aPrompt
            Dim tmpNode As TreeNode
            Dim c As Integer
            For c = 0 To CType(MdiParent, frmMainSolved).TreeView1.Nodes(0).Nodes(0).GetNodeCount(False) - 1
                tmpNode = CType(MdiParent, frmMainSolved).TreeView1.Nodes(0).Nodes(0).Nodes(c)
                If tmpNode.Tag = Me.Tag Then
                    CType(MdiParent, frmMainSolved).TreeView1.Nodes(0).Nodes(0).Nodes(c).Text = Me.Text
                    Exit For
                End If
            Next
            UpdateInput(CType(MdiParent, frmMainSolved).TextBox4.Text, CType(MdiParent, frmMainSolved).TextBox4.SelectionStart, False, False, True)
        End If
    End Sub
#End Region

#Region "Options"
    Private Sub MenuItem41_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem41.Click
        CType(MdiParent, frmMainSolved).ShowOptions(1)
    End Sub

    ''' <summary>
    ''' Sets the check marks from the current global settings each time the menu opens.
    ''' </summary>
    Private Sub MenuItem37_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem37.Popup
        MenuItem39.Checked = gShowStepByStep
        MenuItem40.Checked = gShowPaperExplanation
        MenuItem47.Checked = gShowPencil
        MenuItem48.Checked = gAutomaticDrawLabel
    End Sub

    Private Sub MenuItem39_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem39.Click
        ' Each option handler flips its global based on the current check mark, then copies the
        ' global back to the mark.
        If MenuItem39.Checked Then gShowStepByStep = False Else gShowStepByStep = True
        MenuItem39.Checked = gShowStepByStep
    End Sub

    Private Sub MenuItem40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem40.Click
        If MenuItem40.Checked Then gShowPaperExplanation = False Else gShowPaperExplanation = True
        MenuItem40.Checked = gShowPaperExplanation
    End Sub

    Private Sub MenuItem47_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem47.Click
        If MenuItem47.Checked Then gShowPencil = False Else gShowPencil = True
        MenuItem47.Checked = gShowPencil
        ' Pencil visibility follows the new setting immediately.
        ChildPencil.Visible = gShowPencil
    End Sub

    Private Sub MenuItem48_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem48.Click
        If MenuItem48.Checked Then gAutomaticDrawLabel = False Else gAutomaticDrawLabel = True
        MenuItem48.Checked = gAutomaticDrawLabel

    End Sub
#End Region

    ''' <summary>
    ''' Builds a three-line header from a fixed label with ProductInfo.exeName, this window's title
    ''' and today's date. It then shows frmPrint modally, seeded with the header and the explanation
    ''' setting, and disposes the dialog once it closes.
    ''' </summary>
    Public Sub PrintIt()
        Dim frmP As New frmPrint
        PrintHeader = "Galmevex - " & ProductInfo.exeName
        If CType(MdiParent, frmMainSolved).UserChoice1.Text <> "" Then
            PrintHeader = PrintHeader & vbCrLf & Me.Text
        Else
            PrintHeader = PrintHeader & vbCrLf & Me.Text
        End If
        PrintHeader = PrintHeader & vbCrLf & Date.Today
        frmP.Owner = CType(Me, Form)
        frmP.PrintWhat = "Problem"
        frmP.TextBox1.Text = PrintHeader
        frmP.CheckBox3.Checked = gShowPaperExplanation
        frmP.ShowDialog()
        frmP.Dispose()
    End Sub

    ''' <summary>
    ''' Printing, preview and page setup all go through shared global routines that act on this
    ''' form's PrintDocument1.
    ''' </summary>
    Public Sub DoPrint()
        GlobalPrintIt(PrintDocument1)
    End Sub

    Public Sub PrintPreview()
        GlobalPrintPreview(PrintDocument1)
    End Sub

    Public Sub PageSetup()
        GlobalPageSetup(PrintDocument1)
    End Sub

#Region "Print Documents"
    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        GlobalBeginPrint()
    End Sub

    Private Sub PrintDocument1_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.EndPrint
        GlobalEndPrint()
    End Sub

    ''' <summary>
    ''' Builds one markup string for the whole problem: the problem line formatted by FixInput, then
    ''' steps 1 through stepCount separated by blank lines. Each step is preceded by its explanation
    ''' when PrintExplanations is set. Step 0 of results is not printed. GlobalPrintPage lays out
    ''' the string, and the drawing image is passed only when the drawing surface is visible.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        Dim newStr As String = FixInput(BuildStr, , True)
        Dim strLine As String = "<C><I>" & Color.Black.ToArgb & "<i>" & newStr & "<c>" & vbCrLf & vbCrLf

        If Not NewProb Is Nothing Then
            Dim i As Integer
            For i = 1 To NewProb.results.stepCount
                If PrintExplanations Then strLine = strLine & NewProb.results.explText(i) & vbCrLf
                ' Ordinary steps are word-wrapped to the page. Steps that contain <N> or <n>
                ' markers, or that start with "<Z>PROOF", keep their own line breaks instead.
                If NewProb.results(i).IndexOf("<N>") = -1 And NewProb.results(i).IndexOf("<n>") = -1 And Not NewProb.results(i).StartsWith("<Z>PROOF") Then
                    Dim newString As String = newfPrint.ProblemSpacer(NewProb.results(i))
                    ' Before measuring, the wrap width is set to the paper width minus 50 and
                    ' newfPrint.X is set to 60.
                    newfPrint.ObjectDimensions.X = CInt(sender.PrinterSettings.DefaultPageSettings.PaperSize.Width - 50)

                    newfPrint.X = 60

                    Dim aList As ArrayList = New ArrayList
                    Dim aLine As String = ""
                    ' Greedy wrap: tokens are appended until checkHorizontalFit reports that the
                    ' line plus the next token won't fit, and then the line is flushed. Tokens are
                    ' joined with no separator, so a single space between tokens disappears and
                    ' each empty token from a run of spaces adds one space. For example, "a  b"
                    ' splits into "a", "", "b" and builds "a b". If the first token doesn't fit,
                    ' an empty line is flushed first.
                    Dim s() As String = newString.Split(" ")
                    Dim j As Integer
                    ' Measuring uses a Graphics made from TempBitmap, which is disposed after the
                    ' loop.
                    Dim g As Graphics = Graphics.FromImage(TempBitmap)
                    For j = 0 To s.Length - 1
                        If newfPrint.checkHorizontalFit(aLine & s(j), g, 10) = False Then
                            aList.Add(aLine.Trim)
                            aLine = ""
                        End If
                        If s(j) = "" Then
                            aLine = aLine & " "
                        Else
                            aLine = aLine & s(j)
                        End If

                    Next
                    g.Dispose()
                    If aLine <> "" Then aList.Add(aLine.Trim)

                    newString = ""

                    ' Each wrapped line is colored black, and lines are separated by the <VBCRLF>
                    ' marker.
                    For j = 0 To aList.Count - 1
                        newString = newString & "<C><I>" & Color.Black.ToArgb & "<i>" & aList(j) & "<c>"
                        If j < aList.Count - 1 Then newString = newString & " <VBCRLF> "
                    Next
                    strLine = strLine & newString
                Else
                    ' For pre-broken steps, <n> markers are dropped and each <N> starts a new
                    ' black line.
                    Dim originalString As String = ""
                    Dim aString As String = ""
                    Dim newString As String = NewProb.results(i)
                    newString = newString.Replace("<n>", "")
                    Dim aSplit() As String = Split(newString, "<N>")

                    Dim m As Integer
                    For m = 0 To aSplit.Length - 1
                        If m > 0 Then
                            originalString = originalString & " <VBCRLF> " & "<C><I>" & Color.Black.ToArgb & "<i>" & aSplit(m) & "<c>"
                        Else
                            originalString = originalString & "<C><I>" & Color.Black.ToArgb & "<i>" & aSplit(m) & "<c>"

                        End If
                    Next
                    strLine = strLine & originalString
                End If
                If i < NewProb.results.stepCount Then
                    strLine = strLine & vbCrLf & vbCrLf
                End If
            Next
        End If

        If DrawSurface.Visible Then
            GlobalPrintPage(sender, e, newfPrint.Font, Color.FromArgb(33, 93, 198), strLine, DrawSurface.BackgroundImage, PrintHeader, PrintHeaderFirstPageOnly, PrintFooter, True)

        Else
            GlobalPrintPage(sender, e, newfPrint.Font, Color.FromArgb(33, 93, 198), strLine, Nothing, PrintHeader, PrintHeaderFirstPageOnly, PrintFooter, False)
        End If

    End Sub


#End Region

#Region "Auto Test"
    ''' <summary>
    ''' Adds the current problem to the auto test only when a problem exists.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Not NewProb Is Nothing Then
            NewProb.addToAutoTest()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' In drawing mode the drawing is copied. Otherwise the image copied comes from whichever of
    ''' newPic(0) to newPic(currentPage) has the lowest child index, which is the frontmost in the
    ''' form's z-order. Example: child indices 4, 1 and 3 sort to 1, so the second page is copied.
    ''' </summary>
    Private Sub MenuItem49_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem49.Click
        If DrawSurface.Visible And DrawButton.Visible Then
            Clipboard.SetDataObject(DrawSurface.BackgroundImage, True)
        Else
            Dim alist As New ArrayList
            Dim i As Integer
            For i = 0 To currentPage
                alist.Add(Me.Controls.GetChildIndex(newPic(i)))
            Next
            alist.Sort()
            Dim j As Integer
            For j = 0 To currentPage
                If alist(0) = Me.Controls.GetChildIndex(newPic(j)) Then
                    Clipboard.SetDataObject(newPic(j).BackgroundImage, True)
                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub MenuItem50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem50.Click
        Try

            ' Chooses the image the same way as MenuItem49_Click, suggests the window title as the
            ' file name, and picks the save format from the chosen extension. A name ending in
            ' none of the five listed extensions writes nothing. Any exception is reported with
            ' its message.
            With SaveFileDialog1
                Dim theImage As Image

                If DrawSurface.Visible And DrawButton.Visible Then
                    theImage = DrawSurface.BackgroundImage
                Else


                    Dim alist As New ArrayList
                    Dim i As Integer
                    For i = 0 To currentPage
                        alist.Add(Me.Controls.GetChildIndex(newPic(i)))
                    Next
                    alist.Sort()
                    Dim j As Integer

                    For j = 0 To currentPage
                        If alist(0) = Me.Controls.GetChildIndex(newPic(j)) Then
                            theImage = newPic(j).BackgroundImage
                            Exit For
                        End If
                    Next

                End If
                .FileName = Me.Text
                .Filter = "Windows Bitmap (*.bmp)|*.bmp|Graphics Interchange Object (*.gif)|*.gif|JPEG File Interchange Object (*.jpg)|*.jpg|Portable Network Graphics (*.png)|*.png|Tagged Image File Format (*.tif)|*.tif"
                If .ShowDialog = DialogResult.OK Then
                    If .FileName.EndsWith(".bmp") Then
                        theImage.Save(.FileName, System.Drawing.Imaging.ImageFormat.Bmp)
                    ElseIf .FileName.EndsWith(".gif") Then
                        theImage.Save(.FileName, System.Drawing.Imaging.ImageFormat.Gif)
                    ElseIf .FileName.EndsWith(".jpg") Then
                        theImage.Save(.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)
                    ElseIf .FileName.EndsWith(".png") Then
                        theImage.Save(.FileName, System.Drawing.Imaging.ImageFormat.Png)
                    ElseIf .FileName.EndsWith(".tif") Then
                        theImage.Save(.FileName, System.Drawing.Imaging.ImageFormat.Tiff)
                    End If
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub AddDrawButton()

        ' The draw button is shown and brought to the front only for geometry.
        If ProductInfo.isGeometry Then
            DrawButton.Visible = True
            DrawButton.BringToFront()
        End If
    End Sub

    Private Sub AddDrawSurface()
        ' For geometry only, the drawing surface gets a pencil cursor from an embedded resource
        ' and is placed inside the first page, newPic(0), at a fixed position and size.
        If ProductInfo.isGeometry Then
            DrawSurface.Cursor = New Cursor(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("geometrySolved06.pencil.ico"))
            DrawSurface.Parent = newPic(0)
            DrawSurface.Left = 60
            DrawSurface.Top = 59
            DrawSurface.Width = 651
            DrawSurface.Height = 252
        End If
    End Sub

    ''' <summary>
    ''' Switches into drawing mode, then refreshes undo and redo availability for it.
    ''' </summary>
    Private Sub DrawButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DrawButton1.Click
        SwitchToDraw(True)
        CheckUndoRedo()
    End Sub
End Class
