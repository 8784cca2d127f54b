' Handles the equation input box of the main window and keeps it in step with the active problem
' paper. Each key release, focus change and read-only change passes the box's text and caret
' position to the paper's UpdateInput, and typing keys also refresh the subject drop-down through
' PopulateSubjects. The paper's BuildStr is the reference copy of the input, and
' HandleBracketUpdate compares tag counts between it and the box to restore or strip bracket
' templates after an edit. While the paper is in solve mode (ClickedSolve), the input handling is
' skipped and Enter advances steps instead. The remaining handlers send print, page setup and
' new-item toolbar actions to the active child form.
Imports Lybra.Common
Imports Microsoft.Win32

Partial Public Class frmMainSolved
    Inherits System.Windows.Forms.Form

    'Events
#Region " EVENT PROCEDURES "

    ''' <summary>
    ''' Compares how many structures of one kind the paper's last accepted input held with how many
    ''' the box text now holds, and repairs the box text when they differ. IsEditing is held True
    ''' while the text is rewritten.
    ''' </summary>
    Private Function HandleBracketUpdate(ByVal getLetter As String)
        Dim oldLength As Integer
        Dim newLength As Integer
        Dim BuildStr As String

        ' BuildStr is the paper's last accepted input, the "old" side of every comparison below.
        BuildStr = CType(Me.ActiveMdiChild, frmPaper).BuildStr
        ' Each branch runs the same Insert routine on both strings, so the two tag counts are
        ' comparable. Several letters share a tag: W and N count <V>, T, A and V count <G>, and B,
        ' C and G count <Z>.
        If getLetter = "M" Then 'Table
            oldLength = InstrCount(CType(Me.ActiveMdiChild, frmPaper).newfPrint.InsertMTags(BuildStr), "<M>")
            newLength = InstrCount(CType(Me.ActiveMdiChild, frmPaper).newfPrint.InsertMTags(Me.TextBox4.Text), "<M>")
        ElseIf getLetter = "L" Then 'Equation With Brackets
            oldLength = InstrCount(CType(Me.ActiveMdiChild, frmPaper).newfPrint.InsertLTags(BuildStr), "<L>")
            newLength = InstrCount(CType(Me.ActiveMdiChild, frmPaper).newfPrint.InsertLTags(Me.TextBox4.Text), "<L>")
        ElseIf getLetter = "S" Then 'Square Root
            oldLength = InstrCount(CType(Me.ActiveMdiChild, frmPaper).newfPrint.InsertATags(BuildStr), "<A>")
            newLength = InstrCount(CType(Me.ActiveMdiChild, frmPaper).newfPrint.InsertATags(Me.TextBox4.Text), "<A>")
        ElseIf getLetter = "I" Then 'Inverse Square Root
            oldLength = InstrCount(CType(Me.ActiveMdiChild, frmPaper).newfPrint.InsertATags2(BuildStr), "<A>")
            newLength = InstrCount(CType(Me.ActiveMdiChild, frmPaper).newfPrint.InsertATags2(Me.TextBox4.Text), "<A>")
        ElseIf getLetter = "T" Then 'Brackets
            oldLength = InstrCount(CType(Me.ActiveMdiChild, frmPaper).newfPrint.InsertGTags(BuildStr), "<G>")
            newLength = InstrCount(CType(Me.ActiveMdiChild, frmPaper).newfPrint.InsertGTags(Me.TextBox4.Text), "<G>")
        ElseIf getLetter = "W" Then 'Parentheses
            oldLength = InstrCount(CType(Me.ActiveMdiChild, frmPaper).newfPrint.InsertVTags(BuildStr), "<V>")
            newLength = InstrCount(CType(Me.ActiveMdiChild, frmPaper).newfPrint.InsertVTags(Me.TextBox4.Text), "<V>")
        ElseIf getLetter = "F" Then 'Inverse Parentheses
            oldLength = InstrCount(CType(Me.ActiveMdiChild, frmPaper).newfPrint.InsertOTags2(BuildStr), "<O>")
            newLength = InstrCount(CType(Me.ActiveMdiChild, frmPaper).newfPrint.InsertOTags2(Me.TextBox4.Text), "<O>")
        ElseIf getLetter = "R" Then 'Braces
            oldLength = InstrCount(CType(Me.ActiveMdiChild, frmPaper).newfPrint.InsertUTags(BuildStr), "<U>")
            newLength = InstrCount(CType(Me.ActiveMdiChild, frmPaper).newfPrint.InsertUTags(Me.TextBox4.Text), "<U>")
        ElseIf getLetter = "N" Then 'Inverse Braces
            oldLength = InstrCount(CType(Me.ActiveMdiChild, frmPaper).newfPrint.InsertVTags2(BuildStr), "<V>")
            newLength = InstrCount(CType(Me.ActiveMdiChild, frmPaper).newfPrint.InsertVTags2(Me.TextBox4.Text), "<V>")
        ElseIf getLetter = "A" Then 'Tall List
            oldLength = InstrCount(CType(Me.ActiveMdiChild, frmPaper).newfPrint.InsertGTags2(BuildStr), "<G>")
            newLength = InstrCount(CType(Me.ActiveMdiChild, frmPaper).newfPrint.InsertGTags2(Me.TextBox4.Text), "<G>")
        ElseIf getLetter = "V" Then 'Vertical Bar
            oldLength = InstrCount(CType(Me.ActiveMdiChild, frmPaper).newfPrint.InsertGTags3(BuildStr), "<G>")
            newLength = InstrCount(CType(Me.ActiveMdiChild, frmPaper).newfPrint.InsertGTags3(Me.TextBox4.Text), "<G>")
        ElseIf getLetter = "P" Then 'Parentheses without border
            oldLength = InstrCount(CType(Me.ActiveMdiChild, frmPaper).newfPrint.InsertWTags(BuildStr), "<W>")
            newLength = InstrCount(CType(Me.ActiveMdiChild, frmPaper).newfPrint.InsertWTags(Me.TextBox4.Text), "<W>")
        ElseIf getLetter = "B" Then 'Frac pi
            oldLength = InstrCount(CType(Me.ActiveMdiChild, frmPaper).newfPrint.InsertZTags(BuildStr), "<Z>")
            newLength = InstrCount(CType(Me.ActiveMdiChild, frmPaper).newfPrint.InsertZTags(Me.TextBox4.Text), "<Z>")
        ElseIf getLetter = "C" Then 'Table
            oldLength = InstrCount(CType(Me.ActiveMdiChild, frmPaper).newfPrint.InsertZTags2(BuildStr), "<Z>")
            newLength = InstrCount(CType(Me.ActiveMdiChild, frmPaper).newfPrint.InsertZTags2(Me.TextBox4.Text), "<Z>")
        ElseIf getLetter = "G" Then 'Table
            oldLength = InstrCount(CType(Me.ActiveMdiChild, frmPaper).newfPrint.InsertZTags3(BuildStr), "<Z>")
            newLength = InstrCount(CType(Me.ActiveMdiChild, frmPaper).newfPrint.InsertZTags3(Me.TextBox4.Text), "<Z>")
        End If

        ' Fewer tags in the box means the user broke a structure. Empty templates in the box are
        ' tried first, then the forms found in BuildStr. Example: box "3+M[]" becomes "3+".
        If oldLength > newLength Then
            Me.IsEditing = True
            Dim SelectPos As Integer = Me.TextBox4.SelectionStart
            If Me.TextBox4.Text.IndexOf(getLetter & "[]") > -1 Then
                Me.TextBox4.Text = Me.TextBox4.Text.Replace(getLetter & "[]", "")
            ElseIf Me.TextBox4.Text.IndexOf(getLetter & ",,,]") > -1 Then
                Me.TextBox4.Text = Me.TextBox4.Text.Replace(getLetter & ",,,]", "")
            ElseIf Me.TextBox4.Text.IndexOf(getLetter & ",,,,,]") > -1 Then
                Me.TextBox4.Text = Me.TextBox4.Text.Replace(getLetter & ",,,,,]", "")
            ElseIf BuildStr.IndexOf(getLetter & "[]") > -1 Then
                Me.TextBox4.Text = BuildStr.Replace(getLetter & "[]", "")
            ElseIf BuildStr.IndexOf(getLetter & "[ ]") > -1 Then
                Me.TextBox4.Text = BuildStr.Replace(getLetter & "[ ]", "")
            ElseIf BuildStr.IndexOf(getLetter & "[,]") > -1 Then
                Me.TextBox4.Text = BuildStr.Replace(getLetter & "[,]", "")
            ElseIf BuildStr.IndexOf(getLetter & "[") > -1 Then
                Me.TextBox4.Text = BuildStr
            End If

            ' Assigning Text moves the caret to the start, so the saved position is put back.
            Me.TextBox4.SelectionStart() = SelectPos
            Me.IsEditing = False
        ElseIf InStr("TWISFNAVL", getLetter) And oldLength > 0 Then
            ' And binds tighter than Or, so a lost comma reverts for any of these letters, but a
            ' lost colon reverts only for L. Restoring BuildStr stops a separator inside a
            ' structure from being deleted.
            If InstrCount(Me.TextBox4.Text, ",") < InstrCount(BuildStr, ",") Or InstrCount(Me.TextBox4.Text, ":") < InstrCount(BuildStr, ":") And getLetter = "L" Then
                Me.IsEditing = True
                Dim SelectPos As Integer = Me.TextBox4.SelectionStart
                Me.TextBox4.Text = BuildStr
                Me.TextBox4.SelectionStart() = SelectPos
                ' The > 2 test keeps index SelectionStart - 3 in range. A caret just inside a W, A
                ' or V head is pushed one place forward.
                If TextBox4.SelectionStart > 2 Then
                    If CStr(Me.TextBox4.Text.Chars(Me.TextBox4.SelectionStart - 2)) = "[" Then
                        If InStr("WAV", CStr(Me.TextBox4.Text.Chars(Me.TextBox4.SelectionStart - 3))) Then
                            Me.TextBox4.SelectionStart += 1
                        End If
                    End If
                End If
                Me.IsEditing = False
            End If
        End If
    End Function

    ''' <summary>
    ''' Counts non-overlapping occurrences as the number of split points. Example:
    ''' "a&lt;M&gt;b&lt;M&gt;" splits into "a", "b" and "", so UBound gives 2. Split compares
    ''' case-sensitively by default.
    ''' </summary>
    Private Function InstrCount(ByVal StringToSearch As String, ByVal StringToFind As String) As Long
        If Len(StringToFind) Then InstrCount = UBound(Split(StringToSearch, StringToFind))
    End Function

    Private Sub TextBox4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        ' Key code 8 is Backspace. Backspace and Delete switch the pencil cursor to erase, and any
        ' other key switches it to write.
        If e.KeyCode = 8 Or e.KeyCode = Keys.Delete Then
            ChildPencil.SetPencilImageErase()
        Else
            ChildPencil.SetPencilImageWrite()
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the fixed-up input has a letter preceded by a digit and followed directly
    ''' by a "&lt;f&gt;" tag. Example: "2x&lt;f&gt;" matches at i = 1 because IndexOf finds
    ''' "&lt;f&gt;" at 2.
    ''' </summary>
    Private Function FracVarCheck() As Boolean
        FracVarCheck = False
        Dim str As String = CType(Me.ActiveMdiChild, frmPaper).FixInput(CType(Me.ActiveMdiChild, frmPaper).BuildStr, True, False)
        Dim i As Integer
        For i = 0 To str.Length - 1
            ' And does not short-circuit, but i - 1 is only read in the nested If, after i > 0 has
            ' been confirmed.
            If Char.IsLetter(str.Chars(i)) And i > 0 Then
                If Char.IsNumber(str.Chars(i - 1)) Then
                    If str.IndexOf("<f>", i) = (i + 1) Then
                        FracVarCheck = True
                        Exit For
                    End If
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' In input mode this shows one-time tips, handles Enter and the arrow jumps, then either
    ''' pushes the caret to the paper or repopulates subjects. In solve mode only Enter is acted on.
    ''' </summary>
    Private Sub TextBox4_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyUp
        If Not CType(Me.ActiveMdiChild, frmPaper).ClickedSolve Then 'IF ON NORMAL MODE
            If Me.MenuItem5.Checked = True Then
                If Not ProductInfo.isBasicMath Then
                    ' And binds tighter than Or: numpad Divide always counts, while key 191 counts
                    ' only without Shift.
                    If e.KeyCode = Keys.Divide Or e.KeyCode = 191 And Not e.Shift Then
                        ' Each tip appears once, because its flag is stored under regKey after
                        ' showing. GetValue falls back to False when the value is absent.
                        If regKey.GetValue("QuickTipDivision", False) = False Then
                            AssistantText("<VBCRLF> <VBCRLF> You can group multiple terms in the numerator and /or denominator by using parenthesis. <VBCRLF> <VBCRLF> <C>" & "<I>" & Color.FromArgb(3, 33, 138).ToArgb() & "<i>" & "<U>Example:<u> (x+1)/(y+2) will become <F>x+1/y+2<f>" & "<c>", "Galmevex Assistant", False, 1, False)
                            regKey.SetValue("QuickTipDivision", True)
                        End If
                    ElseIf e.KeyCode = 54 And e.Shift Then
                        If regKey.GetValue("QuickTipExponent1", False) = False Then
                            AssistantText("<VBCRLF> <VBCRLF> You can enter fractional exponents or group multiple terms in the exponent by using parenthesis. <VBCRLF> <VBCRLF> <C>" & "<I>" & Color.FromArgb(3, 33, 138).ToArgb() & "<i>" & "<U>Example:<u> x^(1/2) will become x<E><F>1/2<f><e> <VBCRLF> <U>Example:<u> x^(m+n) will become x<E>m+n<e>" & "<c>", "Galmevex Assistant", False, 2, False)
                            regKey.SetValue("QuickTipExponent1", True)
                        End If
                    ElseIf regKey.GetValue("QuickTipExponent2", False) = False Then
                        AssistantText("<VBCRLF> <VBCRLF> Any number typed directly after a variable or parenthesis will automatically become an exponent. <VBCRLF> <VBCRLF> <C>" & "<I>" & Color.FromArgb(3, 33, 138).ToArgb() & "<i>" & "<U>Example:<u> 5x2 will become 5x<E>2<e>" & "<c>", "Galmevex Assistant", False, 3, False)
                        regKey.SetValue("QuickTipExponent2", True)
                    End If
                End If
            End If

            ' Enter solves at once and skips the caret moves and subject refresh below.
            If e.KeyCode = 13 Then
                CType(Me.ActiveMdiChild, frmPaper).SolveProblem()
            Else
                ' The Up and Down jumps only run on non-blank text, which also guarantees the text
                ' length is at least 1 for the clamp below.
                If Me.TextBox4.Text.Trim <> "" Then
                    If e.KeyCode = Keys.Up Then
                        ' The clamp keeps Substring(i, 1) in range when the caret is at the end.
                        ' Example: "(x+1)/2" with the caret at 7 starts at 6, reaches "/" at 5,
                        ' sees ")" at 4, and puts the caret at 4.
                        Dim start As Integer = Math.Min(Me.TextBox4.SelectionStart, Me.TextBox4.Text.Length - 1)
                        Dim i As Integer
                        For i = start To 0 Step -1
                            If i >= 0 Then
                                If Me.TextBox4.Text.Substring(i, 1) = "_" Then
                                    Me.TextBox4.SelectionStart = i
                                    Exit For
                                ElseIf Me.TextBox4.Text.Substring(i, 1) = "/" Then
                                    If i > 0 Then
                                        If Me.TextBox4.Text.Substring(i - 1, 1) = ")" Or _
                                        Me.TextBox4.Text.Substring(i - 1, 1) = "]" Then
                                            Me.TextBox4.SelectionStart = i - 1
                                        Else
                                            Me.TextBox4.SelectionStart = i
                                        End If
                                    Else
                                        Me.TextBox4.SelectionStart = i
                                    End If
                                    Exit For
                                End If
                            End If
                        Next
                    ElseIf e.KeyCode = Keys.Down Then
                        ' The scan starts one left of the caret so that a separator just before it
                        ' counts. A caret at 0 gives -1, which the i >= 0 check skips.
                        Dim start As Integer = Me.TextBox4.SelectionStart - 1
                        Dim i As Integer
                        For i = start To Me.TextBox4.Text.Length - 1
                            If i >= 0 Then
                                If Me.TextBox4.Text.Substring(i, 1) = "_" Then
                                    Me.TextBox4.SelectionStart = i + 1
                                    Exit For
                                ElseIf Me.TextBox4.Text.Substring(i, 1) = "/" Then
                                    If i < Me.TextBox4.Text.Length - 1 Then
                                        ' An opening "(" or "[" after the slash is skipped too.
                                        ' Example: "1/(x)" with the caret at 0 finds "/" at 1 and
                                        ' "(" at 2, and puts the caret at 3.
                                        If Me.TextBox4.Text.Substring(i + 1, 1) = "(" Or _
                                        Me.TextBox4.Text.Substring(i + 1, 1) = "[" Then
                                            Me.TextBox4.SelectionStart = i + 2
                                        Else
                                            Me.TextBox4.SelectionStart = i + 1
                                        End If
                                    Else
                                        Me.TextBox4.SelectionStart = i + 1
                                    End If
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                End If

                ' Navigation keys, including Up and Down after their jump, fix the caret around
                ' template heads and send it to the paper. Every other key refreshes the subject
                ' list instead.
                If e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or
                e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or
                e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                    If e.KeyCode = Keys.Left Or e.KeyCode = Keys.Up Then '<---- left arrow or up arrow
                        ' A caret resting on the "[" of a letter template moves before the letter,
                        ' so it never sits between the two. Example: in "2+S[x]" a caret at 3
                        ' moves to 2.
                        If Me.TextBox4.SelectionStart > 0 And Me.TextBox4.SelectionStart < Me.TextBox4.Text.Length Then
                            If CStr(Me.TextBox4.Text.Chars(Me.TextBox4.SelectionStart)) = "[" Then
                                If InStr("TMLSIFRNPBCG", CStr(Me.TextBox4.Text.Chars(Me.TextBox4.SelectionStart - 1))) Then
                                    Me.TextBox4.SelectionStart -= 1
                                End If
                            End If
                        End If

                        ' W, A and V templates have a longer head, so a caret found inside one
                        ' steps back three places past it.
                        If Me.TextBox4.SelectionStart > 2 Then
                            If CStr(Me.TextBox4.Text.Chars(Me.TextBox4.SelectionStart - 2)) = "[" Then
                                If InStr("WAV", CStr(Me.TextBox4.Text.Chars(Me.TextBox4.SelectionStart - 3))) Then
                                    Me.TextBox4.SelectionStart -= 3
                                End If
                            End If
                        End If
                    ElseIf e.KeyCode = Keys.Right Or e.KeyCode = Keys.Down Then '<---- right arrow or down arrow
                        ' Moving right over a template head skips it: one place after a
                        ' single-letter head, three after a W, A or V head.
                        If Me.TextBox4.SelectionStart < Me.TextBox4.Text.Length Then
                            If CStr(Me.TextBox4.Text.Chars(Me.TextBox4.SelectionStart)) = "[" Then
                                If InStr("TMLSITFRNPBCG", CStr(Me.TextBox4.Text.Chars(Me.TextBox4.SelectionStart - 1))) Then
                                    Me.TextBox4.SelectionStart += 1
                                ElseIf InStr("WAV", CStr(Me.TextBox4.Text.Chars(Me.TextBox4.SelectionStart - 1))) Then
                                    Me.TextBox4.SelectionStart += 3
                                End If
                            End If
                        End If
                    End If
                    ' The corrected caret position is what the paper receives, with the same flag
                    ' set used on focus gain.
                    CType(Me.ActiveMdiChild, frmPaper).UpdateInput(Me.TextBox4.Text, Me.TextBox4.SelectionStart, True, False, False)
                Else
                    PopulateSubjects()
                End If
            End If
            'GREEN BOX CLICKED WITH A KEY
        ElseIf Not CType(Me.ActiveMdiChild, frmPaper).CheckImage.Visible Then
            ' In solve mode, Enter advances one step only while CheckImage is hidden.
            If e.KeyCode = 13 Then CType(Me.ActiveMdiChild, frmPaper).nextStep()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the subject drop-down from ChapMenu for either the problem text or the drawing data
    ''' of the active paper, and skips the rebuild when nothing relevant changed. It exits when
    ''' there is no active child.
    ''' </summary>
    Public Sub PopulateSubjects(Optional ByVal IsDrawMode As Boolean = False)
        If CType(Me.ActiveMdiChild, frmPaper) Is Nothing Then Exit Sub
        Dim DoPopulate As Boolean = True
        Dim IsDocChange As Boolean = False
        ' Switching between draw and input mode forces a rebuild even if the category is
        ' unchanged.
        If Me.ChapMenu.drawMode <> IsDrawMode Then
            IsDocChange = True
            Me.ChapMenu.drawMode = IsDrawMode
        End If
        If IsDrawMode Then
            CType(Me.ActiveMdiChild, frmPaper).BuildDrawDataPaper()
            Me.ChapMenu.drawDataIn = CType(Me.ActiveMdiChild, frmPaper).DrawingInfo
        Else
            Me.ChapMenu.probIn = CType(Me.ActiveMdiChild, frmPaper).FixInput(CType(Me.ActiveMdiChild, frmPaper).BuildStr, True, False)
            ' Empty input, or input containing "<C>", clears the selection. DoPopulate then stays
            ' True, so the list is rebuilt.
            If Me.ChapMenu.probIn = "" Or Me.ChapMenu.probIn.IndexOf("<C>") > -1 Then
                Me.SelectedSubject = Nothing
                Me.saveCategory = ""
            End If
        End If

        ' With a subject already selected, the list is rebuilt only when ChapMenu reports a change
        ' from the saved category.
        If Not Me.SelectedSubject Is Nothing Then
            DoPopulate = Me.ChapMenu.isUpdated(Me.saveCategory)
        End If

        If DoPopulate Or IsDocChange Then
            Me.saveCategory = Me.ChapMenu.getCategory
            Me.UserChoice1.Items.Clear()
            Dim oneChild As Subject
            For Each oneChild In Me.ChapMenu.getUserChoiceList()
                Me.UserChoice1.DisplayMember = "userScreen"
                Me.UserChoice1.Items.Add(oneChild)
            Next
            ' Restores the paper's remembered index when it fits. Example: index 4 with 3 items
            ' falls back to 0, and -1 becomes 0 through Math.Max.
            If Me.UserChoice1.Items.Count > 0 Then
                If CType(Me.ActiveMdiChild, frmPaper).DropDownIndex > Me.UserChoice1.Items.Count - 1 Then
                    Me.UserChoice1.SelectedIndex = 0
                Else
                    Me.UserChoice1.SelectedIndex = Math.Max(CType(Me.ActiveMdiChild, frmPaper).DropDownIndex, 0)
                End If
            End If
        End If
    End Sub

    Private Sub UserChoice1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserChoice1.SelectedIndexChanged
        ' Setting SelectedIndex in PopulateSubjects also lands here, so the paper's DropDownIndex
        ' and SelectedSubject always follow the visible choice.
        Me.SelectedSubject = CType(Me.UserChoice1.SelectedItem, Subject)
        CType(Me.ActiveMdiChild, frmPaper).DropDownIndex = Me.UserChoice1.SelectedIndex
    End Sub

    Private Sub TextBox4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.LostFocus
        ' The Name is checked before casting, because the active child can be a graph, document or
        ' test form.
        If Not Me.ActiveMdiChild Is Nothing Then
            If Me.ActiveMdiChild.Name = "frmPaper" Then
                If Not CType(Me.ActiveMdiChild, frmPaper).ClickedSolve Then
                    ' While the box is unfocused, the rendered input is greyed and Timer2 is
                    ' stopped. GotFocus reverses both.
                    CType(Me.ActiveMdiChild, frmPaper).Timer2.Enabled = False
                    CType(Me.ActiveMdiChild, frmPaper).newfPrint.ForeColor = Color.Gray
                    CType(Me.ActiveMdiChild, frmPaper).UpdateInput(Me.TextBox4.Text, Me.TextBox4.SelectionStart, False, True, True)
                End If
            End If
        End If
    End Sub

    Private Sub TextBox4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.GotFocus
        If Not CType(Me.ActiveMdiChild, frmPaper).ClickedSolve Then
            CType(Me.ActiveMdiChild, frmPaper).newfPrint.ForeColor = Color.Black
            ' The caret is placed at the paper's PointerLocation so that editing resumes where the
            ' paper's pointer shows.
            Me.TextBox4.SelectionStart = CType(Me.ActiveMdiChild, frmPaper).PointerLocation
            CType(Me.ActiveMdiChild, frmPaper).UpdateInput(Me.TextBox4.Text, Me.TextBox4.SelectionStart, True, False, False)
            CType(Me.ActiveMdiChild, frmPaper).Timer2.Enabled = True
        End If
    End Sub

    Private Sub TextBox4_ReadOnlyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.ReadOnlyChanged
        ' When the box becomes editable with text selected, the selection is collapsed to the end
        ' so the next keystroke does not replace it.
        If Not Me.TextBox4.ReadOnly Then
            If Me.TextBox4.SelectedText.Length > 0 Then
                Me.TextBox4.SelectionLength = 0
                Me.TextBox4.SelectionStart = Me.TextBox4.Text.Length
                CType(Me.ActiveMdiChild, frmPaper).UpdateInput(Me.TextBox4.Text, Me.TextBox4.SelectionStart, True, False, False)
            End If
        End If
    End Sub

    Private Sub MenuItem24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem24.Click
        PrintMenuTool()
    End Sub

    ''' <summary>
    ''' Picks the child form type from the start of its Tag string and calls that form's PrintIt. A
    ''' Tag with no matching prefix does nothing.
    ''' </summary>
    Private Sub PrintMenuTool()
        If Not Me.ActiveMdiChild Is Nothing Then
            If CType(Me.ActiveMdiChild, Control).Tag.StartsWith("Problem") Then
                CType(Me.ActiveMdiChild, frmPaper).PrintIt()
            ElseIf CType(Me.ActiveMdiChild, Control).Tag.StartsWith("Graph") Then
                CType(Me.ActiveMdiChild, frmGraph).PrintIt()
            ElseIf CType(Me.ActiveMdiChild, Control).Tag.StartsWith("Document") Then
                CType(Me.ActiveMdiChild, frmMathWord).PrintIt()
            ElseIf CType(Me.ActiveMdiChild, Control).Tag.StartsWith("Test") Then
                CType(Me.ActiveMdiChild, frmPracticeTest).PrintIt()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same Tag-prefix dispatch as PrintMenuTool, calling PageSetup instead.
    ''' </summary>
    Private Sub MenuItem36_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem36.Click
        If Not Me.ActiveMdiChild Is Nothing Then
            If CType(Me.ActiveMdiChild, Control).Tag.StartsWith("Problem") Then
                CType(Me.ActiveMdiChild, frmPaper).PageSetup()
            ElseIf CType(Me.ActiveMdiChild, Control).Tag.StartsWith("Graph") Then
                CType(Me.ActiveMdiChild, frmGraph).PageSetup()
            ElseIf CType(Me.ActiveMdiChild, Control).Tag.StartsWith("Document") Then
                CType(Me.ActiveMdiChild, frmMathWord).PageSetup()
            ElseIf CType(Me.ActiveMdiChild, Control).Tag.StartsWith("Test") Then
                CType(Me.ActiveMdiChild, frmPracticeTest).PageSetup()
            End If
        End If
    End Sub

    Private Sub NotebookButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotebookButton.Click
        ' Refresh forces the button to repaint immediately, before the load work runs.
        NotebookButton.Refresh()
        LoadNewNotebook()
    End Sub

    Private Sub ProblemButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProblemButton.Click
        ProblemButton.Refresh()
        LoadNewProblem()
    End Sub

    Private Sub GraphButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GraphButton.Click
        GraphButton.Refresh()
        LoadNewGraph()
    End Sub

    Private Sub TestButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestButton.Click
        TestButton.Refresh()
        LoadNewTest()
    End Sub

    Private Sub DocumentButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DocumentButton.Click
        DocumentButton.Refresh()
        LoadNewDocument()
    End Sub

    Private Sub PrintButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        PrintButton.Refresh()
        PrintMenuTool()
    End Sub

    ''' <summary>
    ''' ImageList1 holds enabled and disabled image pairs: 0 and 1 for print, 2 and 3 for save.
    ''' </summary>
    Private Sub PrintButton_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintButton.EnabledChanged
        If PrintButton.Enabled = True Then
            Me.PrintButton.Image = ImageList1.Images(0)
        Else
            Me.PrintButton.Image = ImageList1.Images(1)
        End If
    End Sub

    Private Sub SaveButton_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveButton.EnabledChanged
        If Me.SaveButton.Enabled = True Then
            Me.SaveButton.Image = ImageList1.Images(2)
        Else
            Me.SaveButton.Image = ImageList1.Images(3)
        End If
    End Sub

    Private Sub DataButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataButton.Click
        DataButton.Refresh()
        LoadNewData()
    End Sub

#End Region

End Class
