' Runs a calculator form: button clicks, keystrokes and pasted text all build an expression string
' in Label1, and the equals step evaluates it. Three fields carry the entry state between calls:
' the count of unclosed parentheses, whether a result is showing, and whether the current number
' may still take a decimal point. Each entry routine first calls CheckClick, so input after a
' result starts a fresh expression. It then checks the end of Label1.Text before appending, and
' finally calls EnableKeys to re-derive every button's Enabled state from that text and those
' fields.
Imports Lybra.Forms
Public Class frmCalculator

    ''' <summary>
    ''' Sets up the form's controls and makes the form see keystrokes before the focused button
    ''' does.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        ' The buttons can take the focus, so the form previews the keys that frmCalculator_KeyPress
        ' and frmCalculator_KeyDown handle.
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' Number of "(" not yet matched by ")". Function tokens such as "sin(" count as one each;
    ''' equals and reciprocal require it to be zero.
    ''' </summary>
    Private ParenCount As Integer
    ''' <summary>
    ''' True while Label1 shows an evaluated result; CheckClick clears the display on the next entry
    ''' and resets this flag.
    ''' </summary>
    Private EqualClick As Boolean
    ''' <summary>
    ''' True when the number being typed has no "." yet. Operators, parentheses and function tokens
    ''' reset it to True, and typing "." sets it to False.
    ''' </summary>
    Private DecimalBool As Boolean

#Region "Basic Calculator"

    ''' <summary>
    ''' Starts with an empty expression, no open parentheses and decimals allowed, then sets the
    ''' buttons to match.
    ''' </summary>
    Private Sub frmCalculator_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        EqualClick = False
        ParenCount = 0
        DecimalBool = True
        Call EnableKeys()
    End Sub

    ''' <summary>
    ''' Shared by the operator and function buttons, this restyles a button whenever its Enabled
    ''' state flips. The properties are reached late-bound through sender, so every handled control
    ''' must expose backcolor2, forecolor, borderselectedcolor and bordernormalcolor.
    ''' </summary>
    Private Sub Calculator_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcBack.EnabledChanged, CalcCos.EnabledChanged, CalcDecimal.EnabledChanged, CalcDivide.EnabledChanged, CalcEqual.EnabledChanged, CalcMinus.EnabledChanged, CalcMultiply.EnabledChanged, CalcPlus.EnabledChanged, CalcSin.EnabledChanged, CalcSqr.EnabledChanged, CalcTan.EnabledChanged, CalcSec.EnabledChanged, CalcCsc.EnabledChanged, CalcCot.EnabledChanged, CalcLN.EnabledChanged, CalcAbs.EnabledChanged, CalcRightParen.EnabledChanged, CalcReciprocal.EnabledChanged, CalcExponent.EnabledChanged, CalcLeftParen.EnabledChanged, CalcLog.EnabledChanged
        If sender.enabled Then
            sender.backcolor2 = Color.FromArgb(152, 181, 226)
            sender.forecolor = sender.borderselectedcolor
            sender.bordernormalcolor = Color.FromArgb(33, 93, 198)
        Else
            sender.backcolor2 = Color.LightGray
            sender.forecolor = Color.DarkGray
        End If
    End Sub

    ''' <summary>
    ''' Recomputes button availability from the end of Label1.Text, ParenCount and DecimalBool. The
    ''' entry routines repeat the same tests, because keyboard and paste input reach them without
    ''' going through a button. Digit buttons are never disabled here.
    ''' </summary>
    Private Sub EnableKeys()
        ' Equals is allowed only on a complete expression: non-empty, ending in an operand rather
        ' than an operator, "." or "^", with all parentheses closed.
        If (Not IsOp(Label1.Text)) And Label1.Text.Length > 0 And ParenCount = 0 And (Not Label1.Text.EndsWith(".")) And (Not Label1.Text.EndsWith("^")) Then
            CalcEqual.Enabled = True
        Else
            CalcEqual.Enabled = False
        End If

        ' Plus and minus stay available on empty text or after "(" so a sign can lead a number.
        ' Times and divide also need something before them that is not "(" or "^".
        If (Not IsOp(Label1.Text)) And Not Label1.Text.EndsWith(".") Then
            CalcPlus.Enabled = True
            CalcMinus.Enabled = True
            If Label1.Text.Length > 0 And (Not Label1.Text.EndsWith("(")) And (Not Label1.Text.EndsWith("^")) Then
                CalcMultiply.Enabled = True
                CalcDivide.Enabled = True
            Else
                CalcMultiply.Enabled = False
                CalcDivide.Enabled = False
            End If
        Else
            CalcPlus.Enabled = False
            CalcMinus.Enabled = False
            CalcMultiply.Enabled = False
            CalcDivide.Enabled = False
        End If
        If DecimalBool = True Then
            CalcDecimal.Enabled = True
        Else
            CalcDecimal.Enabled = False
        End If

        ' ")" needs an open parenthesis and a preceding operand; for example, "2*(" or "2*(3+"
        ' keep it disabled.
        If ParenCount > 0 And Not Label1.Text.EndsWith("(") And Not IsOp(Label1.Text) And Not Label1.Text.EndsWith(".") And Not Label1.Text.EndsWith("^") Then
            CalcRightParen.Enabled = True
        Else
            CalcRightParen.Enabled = False
        End If

        ' After a trailing "." the number is unfinished, so nothing that opens a new group may
        ' follow it.
        If (Not Label1.Text.EndsWith(".")) Then
            CalcLeftParen.Enabled = True
            CalcSqr.Enabled = True
            CalcSin.Enabled = True
            CalcCos.Enabled = True
            CalcTan.Enabled = True
            CalcSec.Enabled = True
            CalcCsc.Enabled = True
            CalcCot.Enabled = True
            CalcAbs.Enabled = True
            CalcLN.Enabled = True
            CalcLog.Enabled = True
        Else
            CalcLeftParen.Enabled = False
            CalcSqr.Enabled = False
            CalcSin.Enabled = False
            CalcCos.Enabled = False
            CalcTan.Enabled = False
            CalcSec.Enabled = False
            CalcCsc.Enabled = False
            CalcCot.Enabled = False
            CalcAbs.Enabled = False
            CalcLN.Enabled = False
            CalcLog.Enabled = False
        End If


        If Label1.Text.Length > 0 Then
            CalcBack.Enabled = True
        Else
            CalcBack.Enabled = False
        End If

        ' "^" needs a base to apply to, which is why the same end-of-text checks as ")" apply,
        ' without the parenthesis count.
        If Label1.Text.Length > 0 And Not Label1.Text.EndsWith("(") And Not IsOp(Label1.Text) And Not Label1.Text.EndsWith(".") And Not Label1.Text.EndsWith("^") Then
            CalcExponent.Enabled = True
        Else
            CalcExponent.Enabled = False
        End If

        ' Reciprocal wraps the whole expression, so it needs a complete expression with balanced
        ' parentheses, the same as equals.
        If Not Label1.Text.EndsWith(".") And Not Label1.Text.EndsWith("^") And Not IsOp(Label1.Text) And Label1.Text.Length > 0 And ParenCount = 0 Then
            CalcReciprocal.Enabled = True
        Else
            CalcReciprocal.Enabled = False
        End If
    End Sub

    Private Sub calcplus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcPlus.Click
        Call CalcPlu()
    End Sub

    ''' <summary>
    ''' Appends "+" unless the text already ends in an operator or "."; on empty text this gives a
    ''' leading sign.
    ''' </summary>
    Private Sub CalcPlu()
        Call CheckClick()
        If (Not IsOp(Label1.Text)) And Not Label1.Text.EndsWith(".") Then
            Label1.Text = Label1.Text & "+"
            DecimalBool = True
            Call EnableKeys()
        End If
    End Sub

    Private Sub calcminus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcMinus.Click
        Call CalcMinu()
    End Sub

    Private Sub CalcMinu()
        Call CheckClick()
        If (Not IsOp(Label1.Text)) And Not Label1.Text.EndsWith(".") Then
            Label1.Text = Label1.Text & "-"
            DecimalBool = True
            Call EnableKeys()
        End If
    End Sub

    Private Sub calcmultiply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcMultiply.Click
        Call CalcMult()
    End Sub

    ''' <summary>
    ''' Unlike plus and minus, "*" is appended only after an operand, so "" or "(" followed by "*"
    ''' leaves the text unchanged.
    ''' </summary>
    Private Sub CalcMult()
        Call CheckClick()
        If (Not IsOp(Label1.Text)) And Not Label1.Text.EndsWith(".") Then
            If Label1.Text.Length > 0 And (Not Label1.Text.EndsWith("(")) And (Not Label1.Text.EndsWith("^")) Then
                Label1.Text = Label1.Text & "*"
            End If
            DecimalBool = True
            Call EnableKeys()
        End If
    End Sub

    Private Sub calcdivide_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcDivide.Click
        Call CalcDiv()
    End Sub

    Private Sub CalcDiv()
        Call CheckClick()
        If (Not IsOp(Label1.Text)) And Not Label1.Text.EndsWith(".") Then
            If Label1.Text.Length > 0 And (Not Label1.Text.EndsWith("(")) And (Not Label1.Text.EndsWith("^")) Then
                Label1.Text = Label1.Text & "/"
            End If
            DecimalBool = True
            Call EnableKeys()
        End If
    End Sub

    Private Sub calcclear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcClear.Click
        Call ClearCalc()
    End Sub

    ''' <summary>
    ''' Resets the display and its tooltip to the same state as form load.
    ''' </summary>
    Private Sub ClearCalc()
        ToolTip1.SetToolTip(Label1, String.Empty)
        Label1.Text = String.Empty
        ParenCount = 0
        DecimalBool = True
        Call EnableKeys()
    End Sub

    Private Sub calcequal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcEqual.Click
        Call CalcEqu()
    End Sub

    ''' <summary>
    ''' Evaluates Label1.Text and appends " = " and the result rounded to gRoundVar decimal places.
    ''' The original expression stays visible in front of the result.
    ''' </summary>
    Private Sub CalcEqu()
        ' Any error raised while cleaning or evaluating the expression jumps to L1 rather than
        ' propagating out of the click or key handler.
        On Error GoTo L1
        Call CheckClick()
        If (Not IsOp(Label1.Text)) And Label1.Text.Length > 0 And ParenCount = 0 And (Not Label1.Text.EndsWith(".")) And (Not Label1.Text.EndsWith("^")) Then
            ' Set before evaluation, so a display showing "=Undefined" is also cleared by the next
            ' entry.
            EqualClick = True
            Dim e As Double
            Dim s As String = Label1.Text
            ' The order of these replacements matters. Existing "log(" becomes "logtn(" first,
            ' then "ln(" becomes "log("; reversing them would turn the rewritten natural log into
            ' "logtn(" as well. Only the copy passed to the evaluator is rewritten.
            s = s.Replace("log(", "logtn(").Replace("ln(", "log(")
            e = EvaluateExpression(CleanExpression(s))
            Label1.Text = Label1.Text & " = " & Math.Round(e, gRoundVar)
        End If
L0:
        ToolTip1.SetToolTip(Label1, Label1.Text)
        Call EnableKeys()
        Exit Sub
' On failure the display gets "=Undefined" appended, and control then resumes at L0 so the tooltip
' and buttons are still refreshed.
L1:
        Label1.Text = Label1.Text & "=Undefined"
        Resume L0
    End Sub

    Private Sub calcback_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcBack.Click
        Call BackSpace()
    End Sub

    ''' <summary>
    ''' Deletes the last entry unit and keeps ParenCount in step. Removing ")" reopens a group, so
    ''' the count goes up. Removing a function token drops the whole token: "2*sin(" loses 3
    ''' characters here and 1 more below, giving "2*" with the count down by one.
    ''' </summary>
    Private Sub BackSpace()
        Call CheckClick()
        If Label1.Text.Length > 0 Then
            If Label1.Text.EndsWith(")") Then
                ParenCount = ParenCount + 1
            ElseIf Label1.Text.EndsWith("sqr(") Or Label1.Text.EndsWith("sin(") Or Label1.Text.EndsWith("cos(") Or _
            Label1.Text.EndsWith("tan(") Or Label1.Text.EndsWith("abs(") Or Label1.Text.EndsWith("log(") Or _
            Label1.Text.EndsWith("sec(") Or Label1.Text.EndsWith("csc(") Or Label1.Text.EndsWith("cot(") Then
                ' Trims all but the last character of a three-letter function token; the shared
                ' Substring below removes the "(".
                Label1.Text = Label1.Text.Substring(0, Label1.Text.Length - 3)
                ParenCount = ParenCount - 1
            ElseIf Label1.Text.EndsWith("ln(") Then
                ' "ln(" has only two letters, so two characters are trimmed here before the shared
                ' final one.
                Label1.Text = Label1.Text.Substring(0, Label1.Text.Length - 2)
                ParenCount = ParenCount - 1
            ElseIf Label1.Text.EndsWith("(") Then
                ParenCount = ParenCount - 1
            End If

            ' After deleting, DecimalBool is recomputed by rescanning the text, since the removed
            ' character may have been the "." or the operator that ended a number.
            Label1.Text = Label1.Text.Substring(0, Label1.Text.Length - 1)
            If AllowDec() = True Then
                DecimalBool = True
            Else
                DecimalBool = False
            End If
        End If
        Call EnableKeys()
    End Sub

    Private Sub CalcLeftParen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcLeftParen.Click
        Call LeftParen()
    End Sub

    ''' <summary>
    ''' Opens a group anywhere except directly after ".", including after a digit.
    ''' </summary>
    Private Sub LeftParen()
        Call CheckClick()
        If Not Label1.Text.EndsWith(".") Then
            ParenCount = ParenCount + 1
            Label1.Text = Label1.Text & "("
            DecimalBool = True
        End If
        Call EnableKeys()
    End Sub

    Private Sub CalcRightParen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcRightParen.Click
        Call RightParen()
    End Sub

    ''' <summary>
    ''' Closes a group only when one is open and the text ends in an operand.
    ''' </summary>
    Private Sub RightParen()
        Call CheckClick()
        If ParenCount > 0 And Not Label1.Text.EndsWith("(") And Not IsOp(Label1.Text) And Not Label1.Text.EndsWith(".") And Not Label1.Text.EndsWith("^") Then
            ParenCount = ParenCount - 1
            Label1.Text = Label1.Text & ")"
            DecimalBool = True
        End If
        Call EnableKeys()
    End Sub

    Private Sub calcdecimal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcDecimal.Click
        Call CalcDec()
    End Sub

    ''' <summary>
    ''' Permits one "." per number; DecimalBool stays False until an operator, parenthesis or
    ''' function token starts a new number.
    ''' </summary>
    Private Sub CalcDec()
        Call CheckClick()
        If DecimalBool = True Then
            Label1.Text = Label1.Text & "."
            DecimalBool = False
        End If
        Call EnableKeys()
    End Sub

    Private Sub CalcExponent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcExponent.Click
        Call CalcExp()
    End Sub

    ''' <summary>
    ''' Appends "^" only after an operand and never twice in a row, using the same end-of-text
    ''' checks as ")".
    ''' </summary>
    Private Sub CalcExp()
        Call CheckClick()
        If Label1.Text.Length > 0 And Not Label1.Text.EndsWith("(") And Not IsOp(Label1.Text) And Not Label1.Text.EndsWith(".") And Not Label1.Text.EndsWith("^") Then
            Label1.Text = Label1.Text & "^"
            DecimalBool = True
            Call EnableKeys()
        End If
    End Sub

    Private Sub CalcSqr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcSqr.Click
        WriteFunc("sqr(")
    End Sub

    ''' <summary>
    ''' Appends a function token such as "sin(" and counts it as one open parenthesis, which a later
    ''' ")" closes.
    ''' </summary>
    Private Sub WriteFunc(ByVal getString As String)
        Call CheckClick()
        If Not Label1.Text.EndsWith(".") Then
            Label1.Text = Label1.Text & getString
            ParenCount = ParenCount + 1
            DecimalBool = True
            Call EnableKeys()
        End If
    End Sub

    Private Sub CalcSin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcSin.Click
        WriteFunc("sin(")
    End Sub

    Private Sub CalcCos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcCos.Click
        WriteFunc("cos(")
    End Sub

    Private Sub CalcTan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcTan.Click
        WriteFunc("tan(")
    End Sub

    Private Sub CalcAbs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcAbs.Click
        WriteFunc("abs(")
    End Sub

    ''' <summary>
    ''' Wraps the whole expression as "1/(...)": "2+3" becomes "1/(2+3)". Both parentheses are added
    ''' together, so ParenCount stays zero.
    ''' </summary>
    Private Sub CalcReciprocal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcReciprocal.Click
        Call CheckClick()
        If Not Label1.Text.EndsWith(".") And Not Label1.Text.EndsWith("^") And Not IsOp(Label1.Text) And Label1.Text.Length > 0 And ParenCount = 0 Then
            Label1.Text = "1/(" & Label1.Text & ")"
            DecimalBool = True
            Call EnableKeys()
        End If
    End Sub

    Private Sub CalcLN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcLN.Click
        WriteFunc("ln(")
    End Sub
    Private Sub CalcLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcLog.Click
        WriteFunc("log(")
    End Sub

    Private Sub CalcSec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcSec.Click
        WriteFunc("sec(")
    End Sub
    Private Sub CalcCsc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcCsc.Click
        WriteFunc("csc(")
    End Sub
    Private Sub CalcCot_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcCot.Click
        WriteFunc("cot(")
    End Sub

#End Region

#Region "Support Functions"

    ''' <summary>
    ''' Scans the text left to right and returns the state left by the last separator. A "." makes
    ''' the result False, and a later operator, parenthesis or "^" makes it True again. For example,
    ''' "3.5+2" gives True, while "3+2.5" gives False.
    ''' </summary>
    Private Function AllowDec() As Boolean
        ' Allow Decimal determines if the deleted character causes the user to be able to enter a new character.
        Dim x As Integer
        AllowDec = True
        For x = 0 To Label1.Text.Length - 1
            If Label1.Text.Substring(x, 1) = "." Then
                AllowDec = False
            ElseIf (IsOp(Label1.Text.Substring(x, 1))) Or _
            (Label1.Text.Substring(x, 1) = "(") Or _
            (Label1.Text.Substring(x, 1) = ")") Or _
            (Label1.Text.Substring(x, 1) = "^") Then
                AllowDec = True
            End If
        Next
    End Function

    ''' <summary>
    ''' Looks only at the last character of the given string, so it serves both for the whole
    ''' expression and for a single character.
    ''' </summary>
    Private Function IsOp(ByVal checkChar As String) As Boolean
        IsOp = False
        If checkChar.EndsWith("+") Or _
        checkChar.EndsWith("-") Or _
        checkChar.EndsWith("*") Or _
        checkChar.EndsWith("/") Then
            IsOp = True
        End If
    End Function

    ''' <summary>
    ''' Called first by every entry routine, so that any key pressed after a result starts a new
    ''' expression.
    ''' </summary>
    Private Sub CheckClick()
        If EqualClick = True Then
            EqualClick = False
            ToolTip1.SetToolTip(Label1, String.Empty)
            Label1.Text = String.Empty
            ParenCount = 0
            DecimalBool = True
            Call EnableKeys()
        End If
    End Sub

    Private Sub CalcZero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcZero.Click
        WriteKey("0")
    End Sub

    Private Sub CalcOne_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcOne.Click
        WriteKey("1")
    End Sub

    Private Sub CalcTwo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcTwo.Click
        WriteKey("2")
    End Sub

    Private Sub CalcThree_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcThree.Click
        WriteKey("3")
    End Sub

    Private Sub CalcFour_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcFour.Click
        WriteKey("4")
    End Sub

    Private Sub CalcFive_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcFive.Click
        WriteKey("5")
    End Sub

    Private Sub CalcSix_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcSix.Click
        WriteKey("6")
    End Sub

    Private Sub CalcSeven_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcSeven.Click
        WriteKey("7")
    End Sub

    Private Sub CalcEight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcEight.Click
        WriteKey("8")
    End Sub

    Private Sub CalcNine_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcNine.Click
        WriteKey("9")
    End Sub

    ''' <summary>
    ''' Digits are always appended and leave DecimalBool unchanged, so "3.1" still refuses a second
    ''' ".".
    ''' </summary>
    Private Sub WriteKey(ByVal getKey As String)
        Call CheckClick()
        Label1.Text = Label1.Text & getKey
        Call EnableKeys()
    End Sub
#End Region

#Region "Menu Item"

    ''' <summary>
    ''' Copies the expression or result with every "sqr" written as "~". The paste handler and the
    ''' "~" key both map that back to square root.
    ''' </summary>
    Private Sub MenuItem49_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem49.Click
        Dim value As String = Label1.Text.Replace("sqr", "~")
        Clipboard.SetDataObject(value, True)
    End Sub

    ''' <summary>
    ''' Replays clipboard text one character at a time through the same handlers as the buttons.
    ''' Each character therefore passes the usual guards, and characters that would be refused are
    ''' dropped. Characters with no mapping, such as spaces, are ignored.
    ''' </summary>
    Private Sub MenuItem50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem50.Click
        Dim value As String = Clipboard.GetDataObject.GetData(DataFormats.StringFormat)
        If value Is Nothing Then Exit Sub

        ' Each function token is first reduced to a single marker letter, so the character loop
        ' can dispatch it with one comparison.
        value = value.Replace("sin(", "S")
        value = value.Replace("cos(", "C")
        value = value.Replace("tan(", "T")
        value = value.Replace("abs(", "A")
        value = value.Replace("ln(", "L")
        value = value.Replace("sqr(", "R")
        value = value.Replace("~(", "R")
        value = value.Replace("log(", "G")
        value = value.Replace("sec(", "E")
        value = value.Replace("csc(", "B")
        value = value.Replace("cot(", "O")

        Dim x As Integer
        ' Mid is 1-based, so the loop runs from 1 to the length inclusive.
        For x = 1 To value.Length
            If IsNumeric(Mid(value, x, 1)) Then
                WriteKey(Mid(value, x, 1))
            ElseIf (Mid(value, x, 1) = "+") Then
                calcplus_Click(sender, e)
            ElseIf (Mid(value, x, 1) = "-") Then
                calcminus_Click(sender, e)
            ElseIf (Mid(value, x, 1) = "*") Then
                calcmultiply_Click(sender, e)
            ElseIf (Mid(value, x, 1) = "/") Then
                calcdivide_Click(sender, e)
            ElseIf (Mid(value, x, 1) = "^") Then
                CalcExponent_Click(sender, e)
            ElseIf (Mid(value, x, 1) = ".") Then
                calcdecimal_Click(sender, e)
            ElseIf (Mid(value, x, 1) = "(") Then
                CalcLeftParen_Click(sender, e)
            ElseIf (Mid(value, x, 1) = ")") Then
                CalcRightParen_Click(sender, e)
            ElseIf (Mid(value, x, 1) = "A") Then
                CalcAbs_Click(sender, e)
            ElseIf (Mid(value, x, 1) = "S") Then
                CalcSin_Click(sender, e)
            ElseIf (Mid(value, x, 1) = "C") Then
                CalcCos_Click(sender, e)
            ElseIf (Mid(value, x, 1) = "T") Then
                CalcTan_Click(sender, e)
            ElseIf (Mid(value, x, 1) = "L") Then
                CalcLN_Click(sender, e)
            ElseIf (Mid(value, x, 1) = "G") Then
                CalcLog_Click(sender, e)
            ElseIf (Mid(value, x, 1) = "E") Then
                CalcSec_Click(sender, e)
            ElseIf (Mid(value, x, 1) = "B") Then
                CalcCsc_Click(sender, e)
            ElseIf (Mid(value, x, 1) = "O") Then
                CalcCot_Click(sender, e)
            ElseIf (Mid(value, x, 1) = "R") Then
                CalcSqr_Click(sender, e)
            ElseIf (Mid(value, x, 1) = "=") Then
                ' A pasted "=" evaluates at that point. It also sets EqualClick, so any later
                ' pasted character clears the result and starts a new expression.
                calcequal_Click(sender, e)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Keyboard entry for digits and operators. "~" enters square root and "|" enters absolute
    ''' value; the other functions have no key.
    ''' </summary>
    Private Sub frmCalculator_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        If Char.IsNumber(e.KeyChar) Then
            WriteKey(e.KeyChar)
        ElseIf (e.KeyChar = "~") Then
            WriteFunc("sqr(")
        ElseIf (e.KeyChar = "|") Then
            WriteFunc("abs(")
        ElseIf (e.KeyChar = "(") Then
            LeftParen()
        ElseIf (e.KeyChar = ")") Then
            RightParen()
        ElseIf (e.KeyChar = "^") Then
            CalcExp()
        ElseIf (e.KeyChar = ".") Then
            CalcDec()
        ElseIf (e.KeyChar = "=") Then
            CalcEqu()
        ElseIf (e.KeyChar = "/") Then
            CalcDiv()
        ElseIf (e.KeyChar = "*") Then
            CalcMult()
        ElseIf (e.KeyChar = "+") Then
            CalcPlu()
        ElseIf (e.KeyChar = "-") Then
            CalcMinu()
        End If
    End Sub

    ''' <summary>
    ''' Backspace, Delete and Enter arrive as key codes rather than characters, so they are handled
    ''' here: Delete clears everything, and Enter evaluates like "=".
    ''' </summary>
    Private Sub frmCalculator_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Back Then
            BackSpace()
        ElseIf e.KeyCode = Keys.Delete Then
            ClearCalc()
        ElseIf e.KeyCode = Keys.Enter Then
            CalcEqu()
        End If
    End Sub

#End Region

End Class
