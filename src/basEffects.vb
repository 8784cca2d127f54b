' Shared helpers for a desktop math program. They run SQL against a local OLE DB database, show
' modal message, input and drop-down dialogs built on frmDialog, and evaluate arithmetic text by
' splitting it recursively at its loosest top-level operator. They also wrap and page text for
' printing, turn a drawing's point and segment lists into angles, triangles, arcs and polygons,
' and copy those list boxes into a DrawData. The printing helpers share module state:
' GlobalPrintPage fills printerArrayList and advances lineNumber and pageCount, and
' GlobalBeginPrint and GlobalEndPrint reset those counters between jobs. The geometry helpers read
' list boxes that earlier helpers fill, so their call order matters.
Imports System.Data.OleDb
Imports LybraVb.PropertyEateryClass
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.Compatibility


Public Module basEffects
    ''' <summary>
    ''' Built when the module is first used. Its constructor reads the executing assembly's name
    ''' once, so the subject flags and the default dialog title stay fixed for the life of the
    ''' process.
    ''' </summary>
    Public ProductInfo As ProductName = New ProductName()

    'microsoft.win32
    Declare Function SystemParametersInfo Lib "user32" Alias "SystemParametersInfoA" (ByVal uAction As Integer, ByVal uParam As Integer, ByRef lpvParam As Integer, ByVal fuWinIni As Integer) As Integer
    ''' <summary>
    ''' Font smoothing action codes for SystemParametersInfo: 74 reads the current setting into
    ''' lpvParam and 75 sets it from uParam.
    ''' </summary>
    Const SPI_SETFONTSMOOTHING = 75
    Const SPI_GETFONTSMOOTHING = 74


    ''' <summary>
    ''' One instance of each dialog is kept for the whole module, so every print, preview and
    ''' page-setup call reuses it along with whatever options an earlier call left on it.
    ''' </summary>
    Dim PrintDialog1 As New System.Windows.Forms.PrintDialog
    Dim PrintPreviewDialog1 As New System.Windows.Forms.PrintPreviewDialog
    Dim PageSetupDialog1 As New System.Windows.Forms.PageSetupDialog
    Public IS_SYVILIN As Boolean = False

    ' This function connects to the database and returns
    ' the query results in an array list.
    Public Function GetDBData(ByVal strSQL As String) As ArrayList

        ' Create the connection to the database
        Dim dbconn As New System.Data.OleDb.OleDbConnection(ConnectionString)
        ' A failed Open shows a message and returns an empty list. A failure while reading returns
        ' Nothing instead, so callers can tell an unreachable database from a bad query.
        Try
            ' Open the database
            dbconn.Open()
        Catch ex As System.Exception
            FMsgBox("An error occurred while connecting to the database.", vbOKOnly, "", 2)
            GetDBData = New ArrayList
            Exit Function
        End Try
        ' Create a new command object
        Dim dbcomm As New System.Data.OleDb.OleDbCommand(strSQL, dbconn)

        ' Create a reader
        Dim dbread As System.Data.OleDb.OleDbDataReader

        ' This is used to loop on fields
        Dim intI As Integer
        ' Starts as Nothing, and & treats Nothing as an empty string, so the first field of the
        ' first row needs no special case.
        Dim strResult As String

        ' Temporary array list to hold the database data
        Dim alTemp As New ArrayList

        ' Any exception raised while running or reading the query discards the rows already read
        ' and makes the result Nothing.
        Try
            ' Execute the command
            dbread = dbcomm.ExecuteReader(System.Data.CommandBehavior.CloseConnection)

            ' Each row becomes one string with its fields joined by ";;;". For example, a row (3,
            ' "abc") builds "3;;;abc;;;" and is stored as "3;;;abc", so callers split on ";;;" to
            ' get fields back.
            While dbread.Read()
                ' Loop through all the fields
                For intI = 0 To dbread.FieldCount - 1
                    ' Add the field values, indicating the end of a 
                    ' field with a semicolon
                    strResult = (strResult & dbread.GetValue(intI) & ";;;")
                Next

                ' Record terminator
                If strResult.EndsWith(";;;") = True Then
                    ' Trim the record terminator
                    strResult = strResult.Substring(0, strResult.Length - 3)

                    ' Add to the array list
                    alTemp.Add(strResult)

                    ' Reset the result
                    strResult = ""
                End If
            End While
        Catch ex As System.Exception
            ' Show that there was an error
            alTemp = Nothing
        End Try

        ' Set return value, close the reader and database
        GetDBData = alTemp
        ' dbread is still Nothing when ExecuteReader threw, hence the check. Because the reader
        ' was opened with CloseConnection, closing it also closes the connection, and the explicit
        ' Close covers the path where no reader exists.
        If dbread IsNot Nothing Then dbread.Close()
        dbconn.Close()
    End Function

    ' This function is used to execute SQL statements
    Public Function ExecuteSQL(ByVal strSQL As String) As Boolean

        ' Create the database connection
        Dim dbconn As New System.Data.OleDb.OleDbConnection(ConnectionString)

        ' Open the database
        dbconn.Open()

        ' Create the command object
        Dim dbcomm As New System.Data.OleDb.OleDbCommand(strSQL, dbconn)

        ' Execute the sql statement, close the database
        ExecuteSQL = True

        ' The result is True unless ExecuteNonQuery throws. Open is outside this Try, so a
        ' connection failure reaches the caller as an exception rather than as False.
        Try
            dbcomm.ExecuteNonQuery()
        Catch ex As System.Exception
            ' If there was an error, show it by returning false
            ExecuteSQL = False
        End Try


        dbconn.Close()
    End Function

    'microsoft.win32
    Public Sub frmFontSmooth()
        If Environment.OSVersion.Platform <> PlatformID.Win32NT Then Exit Sub ' no user32 outside Windows
        Dim rtn As Integer
        ' rtn is passed ByRef, so the GET call writes the current state into it, and 0 means
        ' smoothing is off.
        SystemParametersInfo(SPI_GETFONTSMOOTHING, 1, rtn, 0)

        If rtn = 0 Then
            ' Turns smoothing on for the whole system. An fuWinIni of 1 also writes the change to
            ' the user profile, so it outlasts this program. Nothing happens when smoothing was
            ' already on.
            SystemParametersInfo(SPI_SETFONTSMOOTHING, 1, 0, 1)
        End If


    End Sub

    ''' <summary>
    ''' Meant to run once per timer tick. Each call lowers Opacity by fadeSpeed and turns the timer
    ''' back on until the form reaches 0, then leaves it off and closes the form if asked. With the
    ''' default 0.02, a fade from 1.0 takes about 50 ticks. The timer is switched off at the start
    ''' of each step, so it only runs again when another step is due.
    ''' </summary>
    Public Sub frmFadeOut(ByVal getTimer As System.Windows.Forms.Timer, ByVal getForm As System.Windows.Forms.Form, Optional ByVal closeForm As Boolean = False, Optional ByVal fadeSpeed As Single = 0.02F)
        getTimer.Enabled = False
        getForm.Opacity -= fadeSpeed

        ' Uses <= rather than = because repeated 0.02 steps on a floating value need not land
        ' exactly on zero.
        If getForm.Opacity <= 0.0# Then
            getForm.Opacity = 0.0#
            getTimer.Enabled = False
            If closeForm Then
                getForm.Close()
            End If
        Else
            getTimer.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Mirror of frmFadeOut. Each tick raises Opacity by fadeSpeed and stops the timer once the
    ''' form is fully opaque. It never closes anything.
    ''' </summary>
    Public Sub frmFadeIn(ByVal getTimer As System.Windows.Forms.Timer, ByVal getForm As System.Windows.Forms.Form, Optional ByVal fadeSpeed As Single = 0.02F)
        getTimer.Enabled = False
        getForm.Opacity += fadeSpeed

        If getForm.Opacity >= 1.0# Then
            getForm.Opacity = 1.0#
            getTimer.Enabled = False
        Else
            getTimer.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Shows a frmDialog with its text box visible and returns the typed text only when
    ''' Button1Clicked is set. Any other way of closing returns "", so a cancel and an empty entry
    ''' look the same to callers. whichImage indexes ImageList1, and an empty title falls back to
    ''' the assembly name held in ProductInfo.
    ''' </summary>
    Public Function FInputBox(ByVal getString As String, Optional ByVal getTitle As String = "", _
    Optional ByVal whichImage As Integer = 1, Optional ByVal MustBeNumber As Boolean = False, Optional ByVal DefaultValue As String = "") As String
        Dim frmNewDialog As New frmDialog

        If getTitle = "" Then
            getTitle = ProductInfo.exeName
        End If

        If MustBeNumber Then
            frmNewDialog.MustBeNumber = True
        End If

        frmNewDialog.Text = getTitle
        frmNewDialog.DisplayString.Text = getString
        frmNewDialog.DialogIcon.Image = frmNewDialog.ImageList1.Images(whichImage)
        frmNewDialog.TextBox1.Visible = True

        frmNewDialog.TextBox1.Left = frmNewDialog.DisplayString.Left
        ' Moves the prompt up 8 pixels and puts the box 48 pixels below its new top, left-aligned
        ' with it. A prompt at Top 20 moves to 12, and the box lands at 60.
        frmNewDialog.DisplayString.Top -= 8
        frmNewDialog.TextBox1.Top = frmNewDialog.DisplayString.Top + 48
        frmNewDialog.TextBox1.Width = 186

        ' Preselecting the default lets the first keystroke replace it instead of appending to it.
        If DefaultValue <> "" Then
            frmNewDialog.TextBox1.Text = DefaultValue
            frmNewDialog.TextBox1.SelectAll()
        End If

        frmNewDialog.ShowDialog()

        If frmNewDialog.Button1Clicked = True Then
            FInputBox = frmNewDialog.TextBox1.Text
        Else
            FInputBox = ""
        End If
    End Function

    ''' <summary>
    ''' Same dialog pattern as FInputBox, but with the drop-down list shown and filled from
    ''' getDropDownData in list order. Because getDropDownData.Count is read, the list must not be
    ''' Nothing. IsGeometryLabel, XLoc and YLoc are handed to the dialog unchanged. The result is
    ''' the list's Text when Button1 was clicked, otherwise "".
    ''' </summary>
    Public Function FDropDownBox(ByVal getString As String, ByVal getDropDownData As ArrayList, ByVal selectedValue As String, Optional ByVal getTitle As String = "", _
    Optional ByVal whichImage As Integer = 1, Optional ByVal IsGeometryLabel As Boolean = False, Optional ByVal XLoc As Integer = 0, Optional ByVal YLoc As Integer = 0) As String
        Dim frmNewDialog As New frmDialog
        Dim i As Integer
        frmNewDialog.IsGeometryLabel = IsGeometryLabel
        frmNewDialog.XLoc = XLoc
        frmNewDialog.YLoc = YLoc

        If getTitle = "" Then
            getTitle = ProductInfo.exeName
        End If

        frmNewDialog.Text = getTitle
        frmNewDialog.DisplayString.Text = getString
        frmNewDialog.DialogIcon.Image = frmNewDialog.ImageList1.Images(whichImage)
        frmNewDialog.DropDownList.Visible = True

        frmNewDialog.DropDownList.Left = frmNewDialog.DisplayString.Left
        ' Same 8 and 48 pixel layout as FInputBox, so the list sits where the text box would.
        frmNewDialog.DisplayString.Top -= 8
        frmNewDialog.DropDownList.Top = frmNewDialog.DisplayString.Top + 48

        For i = 0 To getDropDownData.Count - 1
            frmNewDialog.DropDownList.Items.Add(getDropDownData.Item(i))
        Next

        ' Tries to preselect the caller's current value among the added items.
        frmNewDialog.DropDownList.SelectedItem = selectedValue

        frmNewDialog.ShowDialog()

        If frmNewDialog.Button1Clicked = True Then
            FDropDownBox = frmNewDialog.DropDownList.Text
        Else
            FDropDownBox = ""
        End If
    End Function


    ''' <summary>
    ''' Maps the style to button captions and the click to a MsgBoxResult. vbYesNo renames both
    ''' buttons. vbOKOnly hides Button2 and moves Button1 to x 97. Any other style keeps the
    ''' designer captions. When no branch below assigns a result, such as a vbOKOnly dialog closed
    ''' without Button1 or a style not listed, the function returns 0, which is none of the named
    ''' MsgBoxResult values.
    ''' </summary>
    Public Function FMsgBox(ByVal getString As String, Optional ByVal dialogStyle As MsgBoxStyle = vbOKOnly, Optional ByVal getTitle As String = "", Optional ByVal whichImage As Integer = 1, Optional ByVal ShowCheck As Boolean = False) As MsgBoxResult
        Dim frmNewDialog As New frmDialog

        If getTitle = "" Then
            getTitle = ProductInfo.exeName
        End If

        frmNewDialog.Text = getTitle
        frmNewDialog.DisplayString.Text = getString
        frmNewDialog.DialogIcon.Image = frmNewDialog.ImageList1.Images(whichImage)

        If (dialogStyle = vbYesNo) Then
            frmNewDialog.Button1.Text = "Yes"
            frmNewDialog.Button2.Text = "No"
        ElseIf (dialogStyle = vbOKOnly) Then
            frmNewDialog.Button2.Visible = False
            frmNewDialog.Button1.Left = 97
        End If

        ' The check box is shown only on request. Its Checked state is still read below for any
        ' Yes answer.
        If ShowCheck = True Then
            frmNewDialog.CheckBox1.Visible = True
        End If

        frmNewDialog.ShowDialog()

        If frmNewDialog.Button1Clicked = True Then
            If dialogStyle = vbYesNo Then
                If frmNewDialog.CheckBox1.Checked = True Then
                    ' vbRetry here means Yes with the check box ticked, so callers can read a
                    ' second yes/no choice from one dialog.
                    FMsgBox = vbRetry
                Else
                    FMsgBox = vbYes
                End If
            ElseIf dialogStyle = vbOKCancel Or dialogStyle = vbOKOnly Then
                FMsgBox = vbOK
            End If
        Else
            If dialogStyle = vbYesNo Then
                FMsgBox = vbNo
            ElseIf dialogStyle = vbOKCancel Then
                FMsgBox = vbCancel
            End If
        End If

    End Function

    ''' <summary>
    ''' Must be assigned before AssistantText or LaunchHelp run, since both make it the owner of the
    ''' windows they open and AssistantText reads its cursor.
    ''' </summary>
    Public MainForm As frmMainSolved
    ''' <summary>
    ''' Opens a modeless frmExplain owned by MainForm and copies the caption, text and flags into
    ''' it. It also copies the current WizExtraSteps and WizHelp, so the window sees whatever
    ''' SetWizText last stored. Show returns at once, so the wait cursor covers only building the
    ''' window, and the saved cursor is put back right after.
    ''' </summary>
    Public Sub AssistantText(ByVal GetText As String, ByVal CaptionText As String, Optional ByVal MoreDetail As Boolean = False, Optional ByVal QuickTip As Integer = 0, Optional ByVal IsDefinition As Boolean = False)
        Dim holdCursor As Cursor = MainForm.Cursor
        MainForm.Cursor = Cursors.WaitCursor
        Dim frmExplainNew As New frmExplain

        frmExplainNew.ThisIsMoreDetail = MoreDetail
        frmExplainNew.Owner = MainForm
        frmExplainNew.ExplainText = GetText
        frmExplainNew.Text = CaptionText
        frmExplainNew.LocalWizExtraSteps = WizExtraSteps
        frmExplainNew.LocalWizHelp = WizHelp

        frmExplainNew.QuickTip = QuickTip
        frmExplainNew.IsDefinition = IsDefinition

        frmExplainNew.Show()
        MainForm.Cursor = holdCursor

    End Sub

    ''' <summary>
    ''' Wraps a word that matches a glossary term in &lt;H&gt;...&lt;h&gt; markers and returns
    ''' anything else unchanged. GlossaryText is read as pairs with the term at each even index. The
    ''' loop stops once the word sorts before the current term, so matches are found only if those
    ''' terms are in ascending order.
    ''' </summary>
    Public Function AddHyperLink(ByVal AddToString As String) As String
        If AddToString.ToUpper <> "E" Then
            ' InStr matches any substring of the joined list, not only whole entries. "HAT"
            ' (inside "THAT"), "O" and an empty or comma-only word all return unchanged. "E" is
            ' exempted first because it occurs inside "THEN" and would otherwise never be linked.
            If InStr("THIS,THEN,THAN,THAT,TO,ANY,ARE,AND,ALL,OF,ON,WITH,WHEN,WHAT,WHICH,IN,IT,BY,BUT,FOR,FROM,DO,NOT", AddToString.Trim.ToUpper) Then
                Return AddToString
            End If
        End If

        ' With no glossary loaded, every word passes through untouched.
        If GlossaryText Is Nothing Then
            Return AddToString
        End If

        If AddToString.Length > 0 Then
            Dim i As Integer

            For i = 0 To GlossaryText.Length - 1 Step 2
                ' Leaves the loop once the word sorts before this term, since later terms in
                ' ascending order cannot match either.
                If AddToString.ToUpper.Trim < GlossaryText(i).ToUpper.Trim Then
                    Exit For
                End If

                ' Matches by prefix. An exact length match wraps the whole word: "angle" becomes
                ' "<H>angle<h>". Otherwise the extra characters go inside <I>...<i>, either up to
                ' two ending in a comma, period or semicolon ("angle," becomes
                ' "<H>angle<I>,<i><h>") or a single trailing S ("angles" becomes
                ' "<H>angle<I>s<i><h>").
                If AddToString.ToUpper.StartsWith(GlossaryText(i).ToUpper.Trim) Then
                    If AddToString.Length = GlossaryText(i).Trim.Length Then
                        AddToString = "<H>" & AddToString & "<h>"
                        Exit For
                    ElseIf (AddToString.Length - GlossaryText(i).Trim.Length <= 2 And (AddToString.EndsWith(",") Or AddToString.EndsWith(".") Or AddToString.EndsWith(";"))) Or (AddToString.Length - GlossaryText(i).Trim.Length <= 1 And AddToString.ToUpper.EndsWith("S")) Then
                        AddToString = "<H>" & AddToString.Substring(0, GlossaryText(i).Trim.Length) & "<I>" & AddToString.Substring(GlossaryText(i).Trim.Length, AddToString.Length - GlossaryText(i).Trim.Length) & "<i><h>"
                        Exit For
                    End If
                End If

            Next
        End If

        AddHyperLink = AddToString
    End Function

    ''' <summary>
    ''' Removes every space and inserts an explicit * wherever a multiplication is implied, because
    ''' EvaluateExpression splits only at written operators. Examples: "2 (x+1)" becomes "2*(x+1)",
    ''' "(a)(b)" becomes "(a)*(b)", "xsin(y)" becomes "x*sin(y)" and "3sqr(4)" becomes "3*sqr(4)".
    ''' </summary>
    Public Function CleanExpression(ByVal expression As String) As String
        Dim i As Integer
        Dim ans As String = ""

        ans = expression.Replace(" ", "")
        ' Handles a closing parenthesis followed by another group or by a function name, such as
        ' ")sqr".
        ans = Replace(ans, ")(", ")*(")

        ans = Replace(ans, ")sqr", ")*sqr")
        ans = Replace(ans, ")sin", ")*sin")
        ans = Replace(ans, ")cos", ")*cos")
        ans = Replace(ans, ")tan", ")*tan")
        ans = Replace(ans, ")abs", ")*abs")
        ans = Replace(ans, ")log", ")*log")

        'for order of operations
        ans = Replace(ans, "xsqr", "x*sqr")
        ' Same insertion after a trailing x variable, so "2xsin(t)" becomes "2x*sin(t)" and the
        ' function call stays its own operand.
        ans = Replace(ans, "xsin", "x*sin")
        ans = Replace(ans, "xcos", "x*cos")
        ans = Replace(ans, "xtan", "x*tan")
        ans = Replace(ans, "xabs", "x*abs")
        ans = Replace(ans, "xlog", "x*log")

        'for order of operations
        ans = Replace(ans, "ysqr", "y*sqr")
        ' Same insertion after a y variable.
        ans = Replace(ans, "ysin", "y*sin")
        ans = Replace(ans, "ycos", "y*cos")
        ans = Replace(ans, "ytan", "y*tan")
        ans = Replace(ans, "yabs", "y*abs")
        ans = Replace(ans, "ylog", "y*log")

        'for numbers
        For i = 0 To 9
            'add *
            ans = Replace(ans, i & "(", i & "*(")
            ' A closing parenthesis followed by a digit or a leading-dot decimal: "(2)3" becomes
            ' "(2)*3", and "(2).5" becomes "(2)*.5".
            ans = Replace(ans, ")" & i, ")*" & i)
            ans = Replace(ans, ")." & i, ")*." & i)
            ans = Replace(ans, i & "sqr(", i & "*sqr(")
            ans = Replace(ans, i & "sin(", i & "*sin(")
            ' The hyperbolic names need their own patterns because "2sinh(" does not contain
            ' "2sin(": the "h" sits between the name and the parenthesis.
            ans = Replace(ans, i & "sinh(", i & "*sinh(")
            ans = Replace(ans, i & "cos(", i & "*cos(")
            ans = Replace(ans, i & "cosh(", i & "*cosh(")
            ans = Replace(ans, i & "tan(", i & "*tan(")
            ans = Replace(ans, i & "tanh(", i & "*tanh(")
            ans = Replace(ans, i & "abs(", i & "*abs(")
            ans = Replace(ans, i & "log(", i & "*log(")
            ' logtn is covered separately for the same reason: "2log(" does not occur inside
            ' "2logtn(".
            ans = Replace(ans, i & "logtn(", i & "*logtn(")
        Next

        Return ans
    End Function

    ' Evaluate an expression and return the result.
    Public Function EvaluateExpression(ByVal expression As String) As Double

        ' Turns a leading sign into a binary operator, so "-3*2" becomes "0-3*2" and is split at
        ' the minus. This runs before the empty check, and an empty string stays empty.
        If expression.StartsWith("-") Or expression.StartsWith("+") Then expression = "0" & expression

        ' Find the topmost operator.
        Dim op_pos As Integer
        Dim expr_len As Integer = Len(expression)
        Dim c As String
        Dim prec As Precedence
        Dim paren_level As Integer
        Dim is_operator As Boolean
        ' first records whether the previous character was an operator or "(". A + or - that
        ' follows one is unary and is never chosen as a split point, so "2*-3" splits at the "*".
        Dim first As Boolean = True

        ' If the expression is empty, return 0.
        If expr_len = 0 Then Return 0

        ' We have an expression.
        first = True
        prec = Precedence.None
        ' Scans every character and keeps the loosest operator at parenthesis depth 0. Because the
        ' tests use >=, a later operator of equal rank replaces an earlier one. "8-2-1" therefore
        ' splits at the last minus and gives (8-2)-1 = 5, and "2^3^2" gives (2^3)^2 = 64. In
        ' "2+3*4" the "*" cannot replace the "+", so the result is 2+(3*4) = 14.
        For i As Integer = 0 To expr_len - 1
            c = expression.Substring(i, 1)
            is_operator = False

            Select Case c
                ' Ignore spaces.
                Case " "

                ' An opening parenthesis counts as an operator, so a sign right after it is unary:
                ' in "(-2)" the minus is not a split point.
                Case "("
                    paren_level = paren_level + 1
                    is_operator = True
                ' A closing parenthesis clears the flag, so in "(1)-2" the minus is binary.
                Case ")"
                    paren_level = paren_level - 1
                    is_operator = False
                    If paren_level < 0 Then Throw New System.FormatException( _
                        "Too many close parentheses in '" & expression & "'")
                Case Else
                    ' Operators inside parentheses are skipped, so "(1+2)*3" splits at the "*" and
                    ' the group is evaluated on recursion.
                    If paren_level = 0 Then
                        ' Find the standard operators.
                        If c = "^" Or c = "*" Or c = "/" Or _
                            c = "\" Or c = "%" Or c = "+" Or c = "-" _
                            Then
                            is_operator = True
                            Select Case c
                                Case "^"
                                    If prec >= Precedence.Power Then
                                        prec = Precedence.Power
                                        op_pos = i
                                    End If
                                Case "*", "/"
                                    If prec >= Precedence.Times Then
                                        prec = Precedence.Times
                                        op_pos = i
                                    End If
                                Case "\"
                                    If prec >= Precedence.IntDiv Then
                                        prec = Precedence.IntDiv
                                        op_pos = i
                                    End If
                                Case "%"
                                    If prec >= Precedence.Modulus Then
                                        prec = Precedence.Modulus
                                        op_pos = i
                                    End If
                                Case "+", "-"
                                    ' Ignore unary operators.
                                    If Not first And prec >= Precedence.Plus Then
                                        prec = Precedence.Plus
                                        op_pos = i
                                    End If
                            End Select
                        End If
                    End If
            End Select

            ' A space also sets first to False, so a sign after a space is treated as binary.
            ' CleanExpression removes spaces before this normally runs.
            first = is_operator
        Next i
        If paren_level <> 0 Then
            Throw New System.FormatException( _
                "Missing close parenthesis in '" & expression & "'")
        End If

        ' See if we found an operator.
        Dim exp1 As String
        Dim exp2 As String
        ' prec falls below None only when a top-level binary operator was found.
        If prec < Precedence.None Then
            ' We found an operator. Split the expression in two and 
            ' evaluate those.
            exp1 = expression.Substring(0, op_pos)
            ' Left and right parts exclude the operator itself: "7-2*3" at position 1 gives "7"
            ' and "2*3".
            exp2 = expression.Substring(op_pos + 1)

            Select Case expression.Substring(op_pos, 1)
                Case "^"
                    Return EvaluateExpression(exp1) ^ EvaluateExpression(exp2)
                Case "*"
                    Return EvaluateExpression(exp1) * EvaluateExpression(exp2)
                Case "/"
                    ' Double division by zero gives Infinity or NaN rather than an exception.
                    Return EvaluateExpression(exp1) / EvaluateExpression(exp2)
                Case "\"
                    ' For \, both Double operands are converted to Long first, rounding to the
                    ' nearest even value: 7.6\2 becomes 8\2 = 4. A zero divisor here raises
                    ' DivideByZeroException.
                    Return EvaluateExpression(exp1) \ EvaluateExpression(exp2)
                Case "%"
                    ' Mod stays in Double, so 7.5 % 2 gives 1.5.
                    Return EvaluateExpression(exp1) Mod EvaluateExpression(exp2)
                Case "+"
                    Return EvaluateExpression(exp1) + EvaluateExpression(exp2)
                Case "-"
                    Return EvaluateExpression(exp1) - EvaluateExpression(exp2)
            End Select
        End If

        ' If we do not have an operator, see if we have a parenthesized expression.
        If expression.StartsWith("(") And expression.EndsWith(")") Then
            ' Strip the parentheses and evaluate the result.
            Return EvaluateExpression(expression.Substring(1, expr_len - 2))
        End If

        ' If we do not have a parenthesized expression, see if we have a unary function.
        If expression.StartsWith("-") Then
            ' Strip the minus and negate the result.
            Return -EvaluateExpression(expression.Substring(1))
        ElseIf expression.StartsWith("+") Then
            ' Strip the plus. (Redundant, but inlcuded for completeness!)
            Return EvaluateExpression(expression.Substring(2))
        ElseIf expr_len > 5 And expression.EndsWith(")") Then
            ' Find the first (.
            Dim paren_pos As Integer = expression.IndexOf("(")
            ' Reached only when no top-level operator exists and the text is not one parenthesized
            ' group, so it must be name(argument). The argument runs from the first "(" to the
            ' final ")": "sin(2*(1+1))" gives name "sin" and argument "2*(1+1)". The length test
            ' means the text must be at least 6 characters long, as in "sin(1)".
            Dim exp As String
            If paren_pos > 0 Then
                Dim func_name As String = expression.Substring(0, paren_pos)
                exp = expression.Substring(paren_pos + 1, _
                    expr_len - paren_pos - 2)
                ' Names are matched without regard to case. Trig functions take radians, "log" is
                ' the natural log and "logtn" is base 10. An unknown name falls through to
                ' Double.Parse, which reads numbers in the current culture and raises the
                ' FormatException below when it fails.
                Select Case func_name.ToLower
                    Case "abs"
                        Return Math.Abs(EvaluateExpression(exp))
                    Case "log"
                        Return Math.Log(EvaluateExpression(exp))
                    Case "logtn"
                        Return Math.Log10(EvaluateExpression(exp))
                    Case "sin"
                        Return Math.Sin(EvaluateExpression(exp))
                    Case "cos"
                        Return Math.Cos(EvaluateExpression(exp))
                    Case "tan"
                        Return Math.Tan(EvaluateExpression(exp))
                    Case "asi"
                        Return Math.Asin(EvaluateExpression(exp))
                    Case "aco"
                        Return Math.Acos(EvaluateExpression(exp))
                    Case "ata"
                        Return Math.Atan(EvaluateExpression(exp))
                    Case "sqr"
                        Return Math.Sqrt(EvaluateExpression(exp))
                    Case "fact"
                        Return Factorial(EvaluateExpression(exp))
                    Case "sinh"
                        Return Math.Sinh(EvaluateExpression(exp))
                    Case "cosh"
                        Return Math.Cosh(EvaluateExpression(exp))
                    Case "tanh"
                        Return Math.Tanh(EvaluateExpression(exp))
                    Case "sec"
                        Return 1.0 / Math.Cos(EvaluateExpression(exp))
                    Case "csc"
                        Return 1.0 / Math.Sin(EvaluateExpression(exp))
                    Case "cot"
                        Return 1.0 / Math.Tan(EvaluateExpression(exp))
                End Select
            End If
        End If

        ' If we still haven't found something, the expression better be a constant.
        Try
            ' Try to convert to a constant. If this succeeds, return the
            ' result.
            Return Double.Parse(expression)
        Catch e As System.Exception
            ' Conversion failed. Give up.
            Throw New System.FormatException( _
                "Error evaluating '" & expression & "' as a constant.")
        End Try
    End Function

    ''' <summary>
    ''' A lower value binds more loosely: + and - are loosest, then %, then \, then * and /, then ^.
    ''' The scan settles on the loosest operator, so % binds looser than *: "7%4*2" is 7 Mod 8 = 7.
    ''' Unary and Div are never assigned by the scan.
    ''' </summary>
    Private Enum Precedence
        None = 11
        Unary = 10
        Power = 9
        Times = 8
        Div = 7
        IntDiv = 6
        Modulus = 5
        Plus = 4
    End Enum

    ' Return a numeric value's factorial.
    Private Function Factorial(ByVal value As Double) As Double
        ' Return a numeric value's factorial.
        If CLng(value) <> value Then Throw New ArgumentException( _
            "Parameter to Factorial function must be an " & _
            "integer in Factorial(" & Format(value) & ")")

        ' The CLng round trip rejects non-integers, and a value too large for Long raises an
        ' overflow first. The loop multiplies down to 2, so 5 gives 5*4*3*2 = 120, while 0, 1 and
        ' negative integers give 1. From 171 upward the product exceeds Double and becomes
        ' Infinity.
        Dim result As Double = 1
        Do While value > 1
            result *= value
            value -= 1
        Loop

        Return result
    End Function

    ''' <summary>
    ''' Limits the shared dialog to whole-document printing with no file output. It starts the
    ''' dialog from the document's own printer settings, prints only on OK after copying the chosen
    ''' settings back, and restores the saved controller whether or not anything printed.
    ''' </summary>
    Public Sub GlobalPrintIt(ByVal PrintDocument1 As System.Drawing.Printing.PrintDocument)
        PrintDialog1.AllowSelection = False
        PrintDialog1.AllowSomePages = False
        PrintDialog1.AllowPrintToFile = False
        PrintDialog1.Document = PrintDocument1
        PrintDialog1.PrinterSettings = PrintDocument1.PrinterSettings
        ' Mono's print dialog wraps the document's controller in a status dialog one, which a
        ' later preview keeps: it printed again and showed no page.
        Dim printController As PrintController = PrintDocument1.PrintController

        ' Modal, so the document is printed and its controller restored only after the user closes
        ' the dialog.
        Dim result As DialogResult = PrintDialog1.ShowDialog()

        If result = System.Windows.Forms.DialogResult.OK Then
            PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
            PrintDocument1.Print()
        End If
        PrintDocument1.PrintController = printController
    End Sub

    ''' <summary>
    ''' Shows the shared preview maximized and modal, then puts the document's saved controller back
    ''' once the window closes.
    ''' </summary>
    Public Sub GlobalPrintPreview(ByVal PrintDocument1 As System.Drawing.Printing.PrintDocument)
        ' Mono's preview leaves its preview controller on the document, and a later Print drew nothing.
        Dim printController As PrintController = PrintDocument1.PrintController
        PrintPreviewDialog1.Document = PrintDocument1
        PrintPreviewDialog1.WindowState = FormWindowState.Maximized
        PrintPreviewDialog1.ShowDialog()
        PrintDocument1.PrintController = printController
    End Sub

    ''' <summary>
    ''' Shows page setup with margins locked. The dialog's printer and page settings are copied back
    ''' to the document only when the user presses OK.
    ''' </summary>
    Public Sub GlobalPageSetup(ByVal PrintDocument1 As System.Drawing.Printing.PrintDocument)
        PageSetupDialog1.Document = PrintDocument1
        PageSetupDialog1.PrinterSettings = PrintDocument1.PrinterSettings
        PageSetupDialog1.PageSettings = PrintDocument1.DefaultPageSettings
        PageSetupDialog1.AllowMargins = False


        Dim result As DialogResult = PageSetupDialog1.ShowDialog()
        If result = System.Windows.Forms.DialogResult.OK Then
            PrintDocument1.PrinterSettings = PageSetupDialog1.PrinterSettings
            PrintDocument1.DefaultPageSettings = PageSetupDialog1.PageSettings
        End If
    End Sub


    ''' <summary>
    ''' lineNumber is the next entry of printerArrayList to print, and it carries over between
    ''' PrintPage calls of one job. pageCount is the number of pages printed so far in the job.
    ''' </summary>
    Dim lineNumber As Integer
    Dim pageCount As Integer
    ''' <summary>
    ''' A lineNumber of 0 is what makes the next GlobalPrintPage call rebuild printerArrayList from
    ''' its body text, so this must run before each job's first page.
    ''' </summary>
    Public Sub GlobalBeginPrint()
        lineNumber = 0
    End Sub

    ''' <summary>
    ''' Returning pageCount to 0 lets the next job print its first-page header and image again and
    ''' restart page numbering at 1.
    ''' </summary>
    Public Sub GlobalEndPrint()
        pageCount = 0
    End Sub

    ''' <summary>
    ''' Draws ruled lines every GridStep units across the full page bounds, starting one step from
    ''' the edge, so no line is drawn at 0. On an 850 by 1100 page with GridStep 25, that is 44
    ''' horizontal and 34 vertical lines. GridStep must be above zero: with 0 the For loops never
    ''' end, and with a negative step they draw nothing.
    ''' </summary>
    Public Sub GlobalPrintGraphPaper(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal GetColor As Color, ByVal GridStep As Integer)

        ' xText holds the page height for the horizontal pass and is then reused for the width.
        Dim xText As Integer = e.PageBounds.Height
        Using gridPen As New Pen(GetColor)
            For y = GridStep To xText Step GridStep
                e.Graphics.DrawLine(gridPen, 0, y, e.PageBounds.Width, y)
            Next

            xText = e.PageBounds.Width
            For x = GridStep To xText Step GridStep
                e.Graphics.DrawLine(gridPen, x, 0, x, e.PageBounds.Height)
            Next
        End Using

    End Sub


    ''' <summary>
    ''' Runs once per PrintPage event. On a job's first call it wraps BodyStr into printerArrayList.
    ''' Each call then prints the header and, on the first page only, the image, then as many lines
    ''' as fit or up to a "&lt;PAGE&gt;" marker, then a centered page number. HasMorePages is set
    ''' while entries remain. sender is late-bound and must expose PrintController, as a
    ''' PrintDocument does.
    ''' </summary>
    Public Sub GlobalPrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal GetFont As Font, ByVal GetColor As Color, ByVal BodyStr As String, Optional ByVal PrintImage As Image = Nothing, Optional ByVal HeaderStr As String = "", Optional ByVal PrintHeaderOnFirstPageOnly As Boolean = True, Optional ByVal PrintFooter As Boolean = True, Optional ByVal isGeomDraw As Boolean = False)

        Dim fPrint As New clsFprint

        Dim i As Integer

        Dim NewGraph As New Bitmap(1, 1, Imaging.PixelFormat.Format24bppRgb)

        'columns of source
        fPrint.X = 50
        fPrint.Y = 80

        'columns within page
        fPrint.ObjectDimensions.X = e.PageBounds.Width
        fPrint.ObjectDimensions.Y = e.PageBounds.Height
        ' Mono draws text on a printer page in points whatever the PageUnit, and lines and images
        ' in the PageUnit: points scaled by 0.72 are hundredths of an inch for both (on Windows
        ' too). Mono's PageBounds also stays portrait on a landscape page.
        If Not sender.PrintController.IsPreview Then
            e.Graphics.PageUnit = GraphicsUnit.Point
            e.Graphics.Transform = New Drawing2D.Matrix(0.72F, 0, 0, 0.72F, 0, 0)
            ' Swaps width and height only when the page is landscape but the bounds still read
            ' taller than wide, so bounds that are already landscape are not swapped back.
            If e.PageSettings.Landscape And fPrint.ObjectDimensions.Y > fPrint.ObjectDimensions.X Then fPrint.ObjectDimensions = New Point(fPrint.ObjectDimensions.Y, fPrint.ObjectDimensions.X)
        End If
        fPrint.Font = GetFont
        fPrint.ForeColor = GetColor

        ' Wrapping happens once per job, on the call where lineNumber is still 0, and later pages
        ' reuse the list.
        If lineNumber = 0 Then
            buildPrintArray(e.Graphics, fPrint, BodyStr)
        End If

        ' i is the index of the last entry and marks the end of the job in the checks below.
        i = printerArrayList.Count - 1

        ' The header is followed by two blank lines. By default it appears only on page 1;
        ' otherwise it repeats on every page.
        If HeaderStr <> "" Then
            If PrintHeaderOnFirstPageOnly Then
                If pageCount = 0 Then
                    fPrint.fPrint(HeaderStr, e.Graphics, True)

                    fPrint.fPrint(" ", e.Graphics, True)
                    fPrint.fPrint(" ", e.Graphics, True)
                End If
            Else
                fPrint.fPrint(HeaderStr, e.Graphics, True)
                fPrint.fPrint(" ", e.Graphics, True)
                fPrint.fPrint(" ", e.Graphics, True)
            End If
        End If

        Dim topLineY As Integer
        ' On page 1 only, one blank line is printed, then the image is drawn centered (shifted 12
        ' units left) at the current Y. Blank lines follow until Y passes the image bottom: from Y
        ' 120 with a 300-unit image, until Y reaches 420, or 350 when isGeomDraw moves the target
        ' up by 70.
        If Not PrintImage Is Nothing And pageCount = 0 Then
            fPrint.fPrint(" ", e.Graphics, True)
            e.Graphics.DrawImage(PrintImage, CSng((CDbl(fPrint.ObjectDimensions.X) / 2) - (PrintImage.Width / 2)) - 12, fPrint.Y)

            topLineY = CInt(fPrint.Y)
            If isGeomDraw = True Then
                topLineY -= 70
            End If

            While (fPrint.Y < topLineY + PrintImage.Height)
                fPrint.fPrint(" ", e.Graphics, True)
            End While

            fPrint.fPrint(" ", e.Graphics, True)

            fPrint.fPrint(" ", e.Graphics, True)

        End If

        Dim blankLineID As Integer = 0
        ' A line is printed only if its height, from returnVertical, plus saveBottomY and a
        ' 60-unit margin stays under the page height. Otherwise the page ends and the line waits
        ' for the next call.
        While fPrint.returnVertical(CStr(printerArrayList.Item(lineNumber)), GetFont) + fPrint.saveBottomY + 60 < fPrint.ObjectDimensions.Y
            ' A "<PAGE>" entry is consumed and ends the current page even when room remains.
            If printerArrayList.Item(lineNumber) = "<PAGE>" Then
                lineNumber += 1
                blankLineID += 1
                Exit While
            End If

            ' blankLineID is 0 only for the first entry tried on a page, so a page never starts
            ' with a lone " " line; later blank lines print. Empty entries are turned into " "
            ' before being printed.
            If blankLineID > 0 Or Not printerArrayList.Item(lineNumber) = " " Then
                If printerArrayList.Item(lineNumber) = "" Then
                    printerArrayList.Item(lineNumber) = " "
                End If

                fPrint.fPrint(printerArrayList.Item(lineNumber), e.Graphics)
            End If

            lineNumber += 1
            blankLineID += 1
            ' Stops after the last entry. lineNumber then exceeds i, which ends the job below.
            If lineNumber > i Then Exit While

        End While

        ' Incremented before the footer is built, so the first page reads "Page 1".
        pageCount += 1


        'add page number on bottom of page
        Dim footerFont As New Font(GetFont.Name, GetFont.Size - 2)
        fPrint.Font = footerFont
        fPrint.IsFormatted = False
        ' Centers "Page n" using its typographic width. Y places the text one line height plus
        ' 2.5% of the page height above the bottom: on an 1100-unit page with 14-unit text, Y =
        ' 1100 - 14 - 27.5 = 1058.5. The position is computed even when PrintFooter is off.
        fPrint.X = (fPrint.ObjectDimensions.X / 2) - (e.Graphics.MeasureString("Page " & pageCount, fPrint.Font, 1000, StringFormat.GenericTypographic).Width * 0.5)
        fPrint.Y = fPrint.ObjectDimensions.Y - e.Graphics.MeasureString("Page " & pageCount, fPrint.Font, 1000, StringFormat.GenericTypographic).Height - (fPrint.ObjectDimensions.Y * 0.025)
        If PrintFooter Then
            fPrint.ForeColor = Color.Black
            fPrint.fPrint("Page " & pageCount, e.Graphics)
        End If
        fPrint.IsFormatted = True
        fPrint.X = 50
        fPrint.Y = 80
        fPrint.Font = GetFont
        footerFont.Dispose()
        NewGraph.Dispose()

        ' When the only entry left is a final " ", the job ends here rather than spending a page
        ' on it.
        If lineNumber = i Then
            If printerArrayList.Item(lineNumber) = " " Then
                e.HasMorePages = False
                Exit Sub
            End If
        End If


        ' Any unprinted entry left means another PrintPage call follows.
        If lineNumber <= i Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
    End Sub


    ''' <summary>
    ''' Wrapped lines for the current job. buildPrintArray fills it and GlobalPrintPage reads it
    ''' page by page through lineNumber.
    ''' </summary>
    Private printerArrayList As New ArrayList
    ''' <summary>
    ''' Splits the body on spaces into words, turning each CRLF into a &lt;VBCRLF&gt; token and
    ''' isolating &lt;PAGE&gt;. Words are added to the current line until a break token arrives or
    ''' checkHorizontalFit, given 65, reports that the next word fails. The line is then stored and
    ''' a new one starts.
    ''' </summary>
    Private Sub buildPrintArray(ByVal getGraphics As Graphics, ByVal getF As clsFprint, ByVal GetPrintString As String)
        Dim xString As String
        printerArrayList.Clear()

        xString = GetPrintString
        ' Collapses that literal sequence, if the text already contains it, into a bare <PAGE>, so
        ' a page marker on its own line does not also leave blank lines around it.
        xString = xString.Replace(" <VBCRLF> <PAGE> <VBCRLF> ", "<PAGE>")
        xString = xString.Replace(vbCrLf, " <VBCRLF> ")
        xString = xString.Replace("<PAGE>", " <PAGE> ")

        Dim i As Integer

        Dim xPrintArray As String = ""

        Dim sPackage() As String = xString.Split(New [Char]() {" "c})

        For i = 0 To (sPackage.Length - 1)
            ' Consecutive CRLFs store an empty entry each time, and GlobalPrintPage later prints
            ' those as blank lines.
            If sPackage(i) = "<PAGE>" Or sPackage(i) = "<VBCRLF>" Or getF.checkHorizontalFit(xPrintArray & sPackage(i), getGraphics, 65) = False Then
                ' A line is stored only while its <Z> and <z> markers balance. Otherwise the
                ' pending word joins the same line, so a <Z> span is never split across lines, and
                ' a break token met during such a span is not recorded.
                If Not CheckZCount(xPrintArray) Then
                Else
                    printerArrayList.Add((xPrintArray))

                    If sPackage(i) = "<PAGE>" Then
                        printerArrayList.Add("<PAGE>")
                    End If
                    xPrintArray = ""
                End If
            End If

            If sPackage(i) <> "<VBCRLF>" And sPackage(i) <> "<PAGE>" Then
                ' An empty token comes from consecutive spaces. It adds extra spaces, so runs of
                ' spaces are kept rather than collapsed.
                If sPackage(i) = "" Then
                    xPrintArray += " "
                End If
                xPrintArray += sPackage(i)
            End If

            ' Every word is followed by a space, so stored lines end with one.
            If xPrintArray <> "" Then
                xPrintArray += " "
            End If
        Next

        ' Keeps the words left after the last break as the final line.
        If xPrintArray <> "" Then printerArrayList.Add((xPrintArray))

        xPrintArray = " "
        Dim n As Integer
        For n = 0 To printerArrayList.Count - 1
            If printerArrayList.Item(n).Trim = "" Then
                xPrintArray += "<N> <n>"
            Else
                xPrintArray += "<N>" & printerArrayList.Item(n) & "<n>"
            End If
        Next

    End Sub

    ''' <summary>
    ''' Counts "&lt;Z&gt;" as +1 and "&lt;z&gt;" as -1 by checking the two characters before each
    ''' "&gt;", and returns True when the count ends at 0. "&lt;Z&gt;ab&lt;z&gt;" gives True,
    ''' "&lt;Z&gt;ab" gives False, and a string with no markers gives True. Only the totals are
    ''' compared, not their order.
    ''' </summary>
    Public Function CheckZCount(ByVal getStr As String) As Boolean
        Dim totalCount As Integer = 0
        CheckZCount = True

        For i = 0 To getStr.Length - 1
            If getStr.Substring(i, 1) = ">" And i > 1 Then
                If getStr.Substring(i - 2, 1) = "<" Then
                    If getStr.Substring(i - 1, 1) = "Z" Then
                        totalCount += 1
                    ElseIf getStr.Substring(i - 1, 1) = "z" Then
                        totalCount -= 1
                    End If
                End If


            End If
        Next

        If totalCount <> 0 Then
            CheckZCount = False
        End If
    End Function


    ''' <summary>
    ''' Rewrites the tagged display format into typed-input syntax through an ordered chain of
    ''' replacements. Order matters: specific tags such as "&lt;V&gt;sci,", "&lt;O&gt;f," and
    ''' ",A,C,B&lt;g&gt;" are replaced before the general "&lt;V&gt;", "&lt;O&gt;" and "&lt;g&gt;".
    ''' A fraction goes from "&lt;F&gt;1/2&lt;f&gt;" to "(1/2)" and then, through the slash rule, to
    ''' "(1)/(2)".
    ''' </summary>
    Public Function FprintToInput(ByVal getString As String) As String
        Dim ReturnString As String
        ReturnString = getString

        ' Exponents become ^( ... ), so "<E>2<e>" becomes "^(2)".
        ReturnString = ReturnString.Replace("<E>", "^(")
        ReturnString = ReturnString.Replace("<e>", ")")

        ReturnString = ReturnString.Replace("<F>", "(")
        ReturnString = ReturnString.Replace("<f>", ")")
        ' Applies to every slash left in the text, not only those inside <F> pairs.
        ReturnString = ReturnString.Replace("/", ")/(")

        ' Radicals become ~( ... ).
        ReturnString = ReturnString.Replace("<R>", "~(")
        ReturnString = ReturnString.Replace("<r>", ")")

        ' Integral and sum tags become I[ and S[, closed by "]".
        ReturnString = ReturnString.Replace("<A>integral,", "I[")
        ReturnString = ReturnString.Replace("<A>sum,", "S[")
        ReturnString = ReturnString.Replace("<a>", "]")

        ' Each area or volume shape name becomes a bracketed one-letter code followed by a comma,
        ' ready for its arguments.
        ReturnString = ReturnString.Replace("<G>area-rectangle,", "A[R,")
        ReturnString = ReturnString.Replace("<G>area-circle,", "A[C,")
        ReturnString = ReturnString.Replace("<G>area-triangle,", "A[T,")
        ReturnString = ReturnString.Replace("<G>area-parallelogram,", "A[P,")
        ReturnString = ReturnString.Replace("<G>area-trapezoid,", "A[Z,")

        ReturnString = ReturnString.Replace("<G>volume-box,", "V[B,")
        ReturnString = ReturnString.Replace("<G>volume-cylinder,", "V[C,")
        ReturnString = ReturnString.Replace("<G>volume-cone,", "V[O,")
        ReturnString = ReturnString.Replace("<G>volume-pyramid,", "V[P,")
        ReturnString = ReturnString.Replace("<G>volume-sphere,", "V[S,")

        ReturnString = ReturnString.Replace("<J>", "")
        ReturnString = ReturnString.Replace("<j>", "")

        'scientific notation output
        ReturnString = ReturnString.Replace("<V>sci,", "N[")
        ReturnString = ReturnString.Replace("<V>", "W[")
        ReturnString = ReturnString.Replace("<v>", "]")

        ReturnString = ReturnString.Replace("<M>", "M[")
        ReturnString = ReturnString.Replace("<m>", "]")

        ReturnString = ReturnString.Replace("<O>f,", "f(")
        ReturnString = ReturnString.Replace("<o>", ")")

        ReturnString = ReturnString.Replace("<O>g,", "g(")
        ReturnString = ReturnString.Replace("<o>", ")")

        ReturnString = ReturnString.Replace("<O>h,", "h(")
        ReturnString = ReturnString.Replace("<o>", ")")

        ' Runs after the f, g and h cases, so any remaining <O> opens as f(.
        ReturnString = ReturnString.Replace("<O>", "f(")

        ' A log followed by <S> keeps a ^ before the subscript markers are deleted.
        ReturnString = ReturnString.Replace("log<S>", "log^")
        ReturnString = ReturnString.Replace("<s>", "")
        ReturnString = ReturnString.Replace("<S>", "")

        ReturnString = ReturnString.Replace("<P>Q<p>", "")
        ReturnString = ReturnString.Replace(",A,C,B<g>", "]")
        ReturnString = ReturnString.Replace("<g>", "]")

        ReturnString = ReturnString.Replace("<G>triangle,", "T[")

        ReturnString = ReturnString.Replace("<L>", "L[")
        ReturnString = ReturnString.Replace("<l>", "]")

        ReturnString = ReturnString.Replace("<C>", "")
        ReturnString = ReturnString.Replace("<c>", "")
        ReturnString = ReturnString.Replace("<Q>", "")
        ReturnString = ReturnString.Replace("<q>", "")
        ' These three exact <I>...<i> sequences are removed whole before the general <I> and <i>
        ' rules below apply.
        ReturnString = ReturnString.Replace("<I>-14590522<i>", "")
        ReturnString = ReturnString.Replace("<I>-8355712<i>", "")
        ReturnString = ReturnString.Replace("<I>-16572022<i>", "")
        ReturnString = ReturnString.Replace("(<I>", "")
        ' After "(<I>" is removed, any remaining <i> becomes ":(".
        ReturnString = ReturnString.Replace("<i>", ":(")
        ReturnString = ReturnString.Replace("<N>", "_")
        ReturnString = ReturnString.Replace("<n>", "")

        ' Restores real line breaks, the reverse of the tokenizing buildPrintArray does.
        ReturnString = ReturnString.Replace("<VBCRLF>", vbCrLf)

        ' Done last, so the angle brackets these introduce are not rewritten by the earlier rules.
        ReturnString = ReturnString.Replace("}", "<Angle>")
        ReturnString = ReturnString.Replace("@", "<Congruent>")


        FprintToInput = ReturnString
    End Function

    ''' <summary>
    ''' Shared wizard text. SetWizText sets WizText and WizHelp, and AssistantText copies
    ''' WizExtraSteps and WizHelp into each explain window it opens.
    ''' </summary>
    Public WizText As String = ""
    Public WizExtraSteps As String = ""
    Public WizHelp As String = ""

    ''' <summary>
    ''' Leaves WizExtraSteps as it was.
    ''' </summary>
    Public Sub SetWizText(ByVal getString As String, ByVal getHelpTopic As String)
        WizText = getString
        WizHelp = getHelpTopic
    End Sub

    ''' <summary>
    ''' Opens a help page from the Help folder under VB6.GetPath in a modeless frmBrowser owned by
    ''' MainForm. Tag gets a readable title: "Help_Topic.htm#Part" becomes "Help Topic - Part". Any
    ''' exception while building or showing the window becomes a message box instead.
    ''' </summary>
    Public Sub LaunchHelp(ByVal getURL As String)

        Try
            Dim FullPathURL As String = VB6.GetPath & "\Help\" & getURL
            Dim frmBrowserNew As New frmBrowser

            frmBrowserNew.FlatComboBox6.Text = FullPathURL
            frmBrowserNew.Tag = getURL.Replace("_", " ").Replace("#", " - ").Replace(".htm", "")
            frmBrowserNew.NavigateTo(FullPathURL)

            frmBrowserNew.Owner = MainForm
            frmBrowserNew.Show()
        Catch ex As Exception
            FMsgBox("An error occurred while launching help.", vbOKOnly, "Error", 2)
        End Try

    End Sub

    ''' <summary>
    ''' Derives a late-bound button's color set from one base color, so sender must expose all these
    ''' properties. For a base of (100,50,200): HoverColor1 adds 55 to each channel and caps at 255,
    ''' giving (155,105,255). BackColor2 and HoverColor2 take the midpoint of that and 255, giving
    ''' (205,180,255). Border colors are rebuilt from RGB alone, so they are always opaque. The
    ''' click colors equal the base.
    ''' </summary>
    Public Sub SetColor(ByVal sender As Object, ByVal GetColor As Color)

        sender.BackColor1 = GetColor

        sender.BackColor2 = Color.FromArgb(Math.Min(((sender.BackColor1.R + 55) + 255) / 2, 255), Math.Min(((sender.BackColor1.G + 55) + 255) / 2, 255), Math.Min(((sender.BackColor1.B + 55) + 255) / 2, 255))

        sender.BorderNormalColor = Color.FromArgb(sender.BackColor1.R, sender.BackColor1.G, sender.BackColor1.B)
        sender.BorderHoverColor = sender.BorderNormalColor

        sender.HoverColor1 = Color.FromArgb(Math.Min(sender.BackColor1.R + 55, 255), Math.Min(sender.BackColor1.G + 55, 255), Math.Min(sender.BackColor1.B + 55, 255))
        sender.HoverColor2 = Color.FromArgb(Math.Min(((sender.BackColor1.R + 55) + 255) / 2, 255), Math.Min(((sender.BackColor1.G + 55) + 255) / 2, 255), Math.Min(((sender.BackColor1.B + 55) + 255) / 2, 255))

        sender.ClickColor1 = sender.BackColor1
        sender.ClickColor2 = sender.BackColor1
    End Sub

    ''' <summary>
    ''' Plain holder for one test section: a heading and three lists that each new instance starts
    ''' empty.
    ''' </summary>
    Public Class MCTestRecord
        Public Heading As String
        Public Questions As New ArrayList
        Public Answers As New ArrayList
        Public AltAnswers As New ArrayList
    End Class

    ''' <summary>
    ''' Sets subject flags from the executing assembly's name. The parameterless constructor sets
    ''' exactly one of the name-matched flags, and isAnyCalculus is derived from the four calculus
    ''' flags.
    ''' </summary>
    Public Class ProductName
        Public isGraphing As Boolean = False
        Public isBasicMath As Boolean = False
        Public isPreAlgebra As Boolean = False
        Public isAlgebra As Boolean = False
        Public isAlgebra1 As Boolean = False
        Public isAlgebra2 As Boolean = False
        Public isCollegeAlgebra As Boolean = False
        Public isTrigonometry As Boolean = False
        Public isPreCalculus As Boolean = False
        Public isCalculus As Boolean = False
        Public isCalculus1 As Boolean = False
        Public isCalculus2 As Boolean = False
        Public isCollegeCalculus As Boolean = False
        Public isGeometry As Boolean = False
        Public isLinearAlgebra As Boolean = False
        Public isFiniteMath As Boolean = False
        Public isChemistry As Boolean = False
        Public isStatistics As Boolean = False
        Public isEconomics As Boolean = False

        Public isAnyCalculus As Boolean = False

        Public isSyvilinWordProblemTestProj As Boolean = False

        Public exeName As String = ""

        Public Sub New()
            exeName = System.Reflection.Assembly.GetExecutingAssembly.GetName.Name

            ' Names are compared as whole strings in this fixed order, so the first equal name
            ' wins.
            If exeName = "Graphing Solved!" Then
                isGraphing = True
            ElseIf exeName = "Basic Math Solved!" Then
                isBasicMath = True
            ElseIf exeName = "Pre-Algebra Solved!" Then
                isPreAlgebra = True
            ElseIf exeName = "Algebra Solved!" Then
                isAlgebra = True
            ElseIf exeName = "Algebra 1 Solved!" Then
                isAlgebra1 = True
            ElseIf exeName = "Algebra 2 Solved!" Then
                isAlgebra2 = True
            ElseIf exeName = "College Algebra Solved!" Then
                isCollegeAlgebra = True
            ElseIf exeName = "Trigonometry Solved!" Then
                isTrigonometry = True
            ElseIf exeName = "Precalculus Solved!" Then
                isPreCalculus = True
            ElseIf exeName = "Calculus Solved!" Then
                isCalculus = True
            ElseIf exeName = "Calculus 1 Solved!" Then
                isCalculus1 = True
            ElseIf exeName = "Calculus 2 Solved!" Then
                isCalculus2 = True
            ElseIf exeName = "College Calculus Solved!" Then
                isCollegeCalculus = True
            ElseIf exeName = "Geometry Solved!" Then
                isGeometry = True
            ElseIf exeName = "Linear Algebra Solved!" Then
                isLinearAlgebra = True
            ElseIf exeName = "Finite Math Solved!" Then
                isFiniteMath = True
            ElseIf exeName = "QuestionAnswer" Then
                isSyvilinWordProblemTestProj = True
            ElseIf exeName = "StepByStepTest" Then
                isSyvilinWordProblemTestProj = True
            ElseIf exeName = "Chemistry Solved!" Then
                isChemistry = True
            ElseIf exeName = "Statistics Solved!" Then
                isStatistics = True
            ElseIf exeName = "Economics Solved!" Then
                isEconomics = True
            Else
                isAlgebra = True
            End If

            isAnyCalculus = isCalculus Or isCalculus1 Or isCalculus2 Or isCollegeCalculus
        End Sub

        ''' <summary>
        ''' Skips the name lookup entirely, so every flag stays False and exeName stays "".
        ''' </summary>
        Public Sub New(ByVal fast As Boolean)

        End Sub
    End Class

    Public CurrentUser As String = ""

    ''' <summary>
    ''' Rebuilds ListBox6 as "label,x,y" and ListBox9 as "label on name" from the late-bound objects
    ''' in AllObjects. Their PointLabel, Point and OnCircle arrays are read at the same index.
    ''' Duplicate points are judged only by the first character of the label, so the first object to
    ''' use a letter wins. A point on two shapes joined by " and ", such as "c1 and c2", gives "P on
    ''' c1" and "P on c2".
    ''' </summary>
    Public Sub FindPoints(ByRef ListBox6 As System.Windows.Forms.ListBox, ByRef ListBox9 As System.Windows.Forms.ListBox, ByRef AllObjects As ArrayList)
        ListBox6.Items.Clear()
        ListBox9.Items.Clear()

        Dim t As String = ""
        Dim j, i, ii As Integer
        Dim contains As Boolean
        Dim ans As String
        Dim onLine As String
        Dim tempAnswers As String()

        For i = 0 To AllObjects.Count - 1
            For ii = 0 To AllObjects.Item(i).PointLabel.Length - 1
                contains = False

                If AllObjects.Item(i).PointLabel(ii) <> "" Then

                    For j = 0 To ListBox6.Items.Count - 1
                        ' Matches on the first character only, so labels sharing a first letter
                        ' count as the same point.
                        If ListBox6.Items(j).Chars(0) = AllObjects.Item(i).PointLabel(ii).Chars(0) Then
                            contains = True
                        End If
                    Next

                End If

                If contains = False Then
                    If AllObjects.Item(i).PointLabel(ii) <> "" Then
                        ans = AllObjects.Item(i).PointLabel(ii) & ","
                        ans = ans & AllObjects.Item(i).Point(ii).X & "," & AllObjects.Item(i).Point(ii).Y
                        ListBox6.Items.Add(ans)
                    End If
                End If

                If AllObjects.Item(i).OnCircle(ii) <> "" Then
                    If AllObjects.Item(i).PointLabel(ii) <> "" Then
                        onLine = ""
                        t = ""

                        onLine = AllObjects.Item(i).OnCircle(ii)

                        If AllObjects.Item(i).OnCircle(ii).IndexOf(" and ") > -1 Then
                            ' Only the first two names are used when the text holds more than one
                            ' " and ".
                            tempAnswers = Split(AllObjects.Item(i).OnCircle(ii), " and ")
                            onLine = tempAnswers(0)
                            t = tempAnswers(1)
                        End If

                        If Not ListBox9.Items.Contains(AllObjects.Item(i).PointLabel(ii) & " on " & onLine) Then
                            ListBox9.Items.Add((AllObjects.Item(i).PointLabel(ii) & " on " & onLine))
                        End If

                        If t <> "" Then
                            If Not ListBox9.Items.Contains(AllObjects.Item(i).PointLabel(ii) & " on " & t) Then
                                ListBox9.Items.Add((AllObjects.Item(i).PointLabel(ii) & " on " & t))
                            End If
                        End If
                    End If
                End If

            Next ii
        Next i
    End Sub

    ''' <summary>
    ''' Circles go straight into ListBox7, and points are ignored. Any other type is a segment whose
    ''' first two letters are put in ascending order ("BA" becomes "AB") and added to ListBox1 once.
    ''' The first time a segment is added, ListBox5 also gets "AB within CD", or "AB within " when
    ''' there is no parent. A repeated segment returns early, so each segment has one within entry.
    ''' </summary>
    Public Sub AddSegmentsAndCircles(ByVal getSegment As String, ByVal getWithinSeg As String, ByVal whatType As String, ByRef ListBox7 As System.Windows.Forms.ListBox, ByRef ListBox1 As System.Windows.Forms.ListBox, ByRef ListBox5 As System.Windows.Forms.ListBox)

        Dim t As String = getSegment
        Dim sChars() As Char = getSegment.ToCharArray

        If whatType = "Circle" Then
            ListBox7.Items.Add(getSegment)
            Exit Sub
        ElseIf whatType = "Point" Then
            Exit Sub
        End If

        ' Char comparison puts the two endpoint letters in ascending order, so "BA" and "AB" name
        ' the same segment.
        If sChars(1) < sChars(0) Then
            t = CStr(sChars(1)) & CStr(sChars(0))
        End If

        If Not ListBox1.Items.Contains(t) Then
            ListBox1.Items.Add(t)
        Else
            Exit Sub
        End If

        Dim temp As String = getWithinSeg
        If temp <> "" Then
            Dim tChars() As Char = getWithinSeg.ToCharArray
            If tChars(1) < tChars(0) Then
                temp = CStr(tChars(1)) & CStr(tChars(0))
            End If
        End If

        ListBox5.Items.Add(t & " within " & temp)
    End Sub

    ''' <summary>
    ''' Builds three-letter angles from every ordered pair of ListBox5 segments that share an
    ''' endpoint, with the shared letter in the middle. Pairs are skipped when one segment lies
    ''' within the other, and when both lie within the same parent, since those are collinear,
    ''' unless both have no parent. For "AB" and "AC", the first letters match, giving "CAB", which
    ''' CheckAddAngle stores as "BAC".
    ''' </summary>
    Public Sub FindAngles(ByRef ListBox5 As System.Windows.Forms.ListBox, ByRef ListBox2 As System.Windows.Forms.ListBox)
        ListBox2.Items.Clear()

        Dim t1 As New ArrayList
        Dim t2 As New ArrayList
        Dim t3 As New ArrayList
        Dim t4 As New ArrayList

        Dim tPackage() As String
        Dim j, i As Integer
        Dim temp As String

        For i = 0 To ListBox5.Items.Count - 1
            tPackage = Split(ListBox5.Items(i), " within ")
            t1.Add(tPackage(0).Substring(0, 1))
            t2.Add(tPackage(0).Substring(1, 1))
            t3.Add(tPackage(0))
            t4.Add(tPackage(1))
        Next

        For i = 0 To ListBox5.Items.Count - 1
            For j = 0 To ListBox5.Items.Count - 1
                If i <> j Then
                    If Not t3(i) = t4(j) And Not t3(j) = t4(i) Then
                        If Not t4(i) = t4(j) Or (t4(i) = "" And t4(j) = "") Then
                            temp = ""
                            ' The shared endpoint can also be first in j while second in i. That
                            ' case is covered when the same pair comes round with i and j swapped.
                            If t1(i) = t1(j) Then
                                temp = t2(j) & t1(i) & t2(i)
                            ElseIf t2(i) = t1(j) Then
                                temp = t1(i) & t2(i) & t2(j)
                            ElseIf t2(i) = t2(j) Then
                                temp = t1(i) & t2(i) & t1(j)
                            End If

                            If temp <> "" Then
                                CheckAddAngle(temp, ListBox2)
                            End If
                        End If
                    End If
                End If
            Next

        Next

        ' Adds a bare vertex letter for any angle whose vertex appears in no other angle. With
        ' only "BAC" at A, "A" is added as well. The letters are collected first and appended
        ' after the scan.
        Dim ans As New ArrayList
        Dim vertex As String

        For i = 0 To ListBox2.Items.Count - 1
            If ListBox2.Items.Item(i).Length > 1 Then

                vertex = ListBox2.Items.Item(i).Substring(1, 1)
                Dim allowed As Boolean = True

                For ii = 0 To ListBox2.Items.Count - 1
                    If i <> ii Then
                        If ListBox2.Items.Item(ii).Length > 1 Then
                            If vertex = ListBox2.Items.Item(ii).Substring(1, 1) Then
                                allowed = False
                                Exit For
                            End If
                        Else
                            If vertex = ListBox2.Items.Item(ii) Then
                                allowed = False
                                Exit For
                            End If
                        End If
                    End If
                Next

                If allowed Then
                    If Not ListBox2.Items.Contains(vertex) Then
                        ans.Add(vertex)
                    End If
                End If
            End If
        Next

        For i = 0 To ans.Count - 1
            ListBox2.Items.Add(ans.Item(i))
        Next

    End Sub

    ''' <summary>
    ''' Reverses the three letters when the last sorts before the first ("CAB" becomes "BAC"), so
    ''' each angle is stored once, in one direction.
    ''' </summary>
    Private Sub CheckAddAngle(ByVal getAngle As String, ByRef ListBox2 As System.Windows.Forms.ListBox)
        Dim t As String = getAngle
        Dim sChars() As Char = getAngle.ToCharArray

        If sChars(2) < sChars(0) Then
            t = CStr(sChars(2)) & CStr(sChars(1)) & CStr(sChars(0))
        End If

        If Not ListBox2.Items.Contains(t) Then
            ListBox2.Items.Add(t)
        End If

    End Sub

    ''' <summary>
    ''' Needs at least three segments. An angle forms a triangle when the segment joining its two
    ''' outer letters exists. That lookup works because CheckAddAngle stores outer letters in
    ''' ascending order and AddSegmentsAndCircles does the same for segments: "BAC" checks "BC".
    ''' </summary>
    Public Sub FindTriangles(ByRef ListBox1 As System.Windows.Forms.ListBox, ByRef ListBox2 As System.Windows.Forms.ListBox, ByRef ListBox3 As System.Windows.Forms.ListBox)
        ListBox3.Items.Clear()

        If ListBox1.Items.Count < 3 Then
            Exit Sub
        End If

        Dim i As Integer
        Dim temp As String = ""

        For i = 0 To ListBox2.Items.Count - 1
            If ListBox2.Items.Item(i).Length > 1 Then
                temp = ListBox2.Items.Item(i).Substring(0, 1) & ListBox2.Items.Item(i).Substring(2, 1)

                If ListBox1.Items.Contains(temp) Then
                    CheckAddTriangle(ListBox2.Items.Item(i), ListBox3)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Skips a triangle when an existing entry already holds all three letters in any order, so
    ''' "BAC" and "ABC" count once.
    ''' </summary>
    Private Sub CheckAddTriangle(ByVal getString As String, ByRef ListBox3 As System.Windows.Forms.ListBox)
        Dim sChars() As Char = getString.ToCharArray

        Dim i As Integer
        For i = 0 To ListBox3.Items.Count - 1
            If ListBox3.Items.Item(i).IndexOf(sChars(0)) > -1 And ListBox3.Items.Item(i).IndexOf(sChars(1)) > -1 And ListBox3.Items.Item(i).IndexOf(sChars(2)) > -1 Then
                Exit Sub
            End If
        Next
        ListBox3.Items.Add(getString)
    End Sub

    ''' <summary>
    ''' For each circle, collects the labels of points on it from ListBox9, sorts them by the angle
    ''' CircularCoordinates.getAngle reports, and joins them in that order. Each neighbouring pair,
    ''' plus the pair that wraps from last to first, becomes a two-letter arc. Three-letter arcs
    ''' come from the string doubled. With sorted labels "ABC", the two-letter arcs are "AB", "BC"
    ''' and "CA".
    ''' </summary>
    Public Sub FindArcs(ByRef ListBox10 As System.Windows.Forms.ListBox, ByRef ListBox7 As System.Windows.Forms.ListBox, ByRef ListBox9 As System.Windows.Forms.ListBox, ByVal DrawingInfo As DrawData)
        ListBox10.Items.Clear()

        ' One slot per circle. A circle with no points keeps Nothing and is skipped below.
        Dim tempArray(ListBox7.Items.Count - 1) As String
        Dim tString As String
        Dim tPackage() As String
        Dim i, j As Integer

        For i = 0 To ListBox7.Items.Count - 1
            tString = ListBox7.Items.Item(i)
            For j = 0 To ListBox9.Items.Count - 1
                tPackage = Split(ListBox9.Items.Item(j), " on ")
                ' The circle name must equal the text after " on " exactly.
                If tPackage(1) = tString Then
                    tempArray(i) += tPackage(0)
                End If
            Next
        Next

        Dim getCCObj As New CircularCoordinates(DrawingInfo)

        For i = 0 To tempArray.Length - 1
            If Not tempArray(i) Is Nothing Then

                Dim tStrs As New ArrayList
                For j = 0 To tempArray(i).Length - 1
                    tStrs.Add(getCCObj.getAngle(ListBox7.Items.Item(i), tempArray(i).Substring(j, 1)))
                Next
                ' Sorts the angles as numbers. The next loop then writes each label in the order
                ' of its angle.
                tStrs.Sort()

                Dim ans As String = ""
                Dim k As Integer
                For k = 0 To tStrs.Count - 1
                    For j = 0 To tempArray(i).Length - 1
                        Dim val As Single = getCCObj.getAngle(ListBox7.Items.Item(i), tempArray(i).Substring(j, 1))
                        If val = tStrs.Item(k) Then
                            ans = ans & tempArray(i).Substring(j, 1)
                        End If
                    Next
                Next

                If ans.Length > 1 Then
                    For j = 0 To ans.Length - 2
                        ListBox10.Items.Add(ans.Substring(j, 1) & ans.Substring(j + 1, 1) & " on " & ListBox7.Items.Item(i))
                    Next
                    ListBox10.Items.Add(ans.Substring(ans.Length - 1, 1) & ans.Substring(0, 1) & " on " & ListBox7.Items.Item(i))
                End If

                ' Doubling the order lets index triples j < k < n run past the end. "ABCABC"
                ' yields triples such as "ABC", "BCA" and "ACB", skipping any with a repeated
                ' letter and any already listed.
                ans = ans & ans
                Dim tAns As String
                If ans.Length > 2 Then
                    For j = 0 To ans.Length - 3
                        For k = j + 1 To ans.Length - 2
                            For n = k + 1 To ans.Length - 1
                                tAns = ans.Substring(j, 1) & ans.Substring(k, 1) & ans.Substring(n, 1)
                                If Not tAns.Substring(0, 1) = tAns.Substring(2, 1) And Not tAns.Substring(0, 1) = tAns.Substring(1, 1) And Not tAns.Substring(1, 1) = tAns.Substring(2, 1) Then
                                    If Not ListBox10.Items.Contains(tAns & " on " & ListBox7.Items.Item(i)) Then
                                        ListBox10.Items.Add(tAns & " on " & ListBox7.Items.Item(i))
                                    End If
                                End If
                            Next
                        Next
                    Next
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' Lists each four-sided result of PolygonFinder once, as the strings it returns.
    ''' </summary>
    Public Sub FindQuadrilaterals(ByRef ListBox11 As System.Windows.Forms.ListBox, ByVal DrawingInfo As DrawData)
        ListBox11.Items.Clear()

        Dim getPolyObj As New PolygonFinder(DrawingInfo)
        Dim tPolygons As New ArrayList

        tPolygons = getPolyObj.findPolygons(4)

        Dim i As Integer
        For i = 0 To tPolygons.Count - 1
            If Not ListBox11.Items.Contains(CStr(tPolygons.Item(i))) Then
                ListBox11.Items.Add(CStr(tPolygons.Item(i)))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same pattern for 5 to 8 sides, each count into its own list, all cleared first.
    ''' </summary>
    Public Sub FindPolygons(ByRef ListBox12 As System.Windows.Forms.ListBox, ByRef ListBox13 As System.Windows.Forms.ListBox, ByRef ListBox14 As System.Windows.Forms.ListBox, ByRef ListBox15 As System.Windows.Forms.ListBox, ByVal DrawingInfo As DrawData)
        ListBox12.Items.Clear()
        ListBox13.Items.Clear()
        ListBox14.Items.Clear()
        ListBox15.Items.Clear()

        Dim getPolyObj As New PolygonFinder(DrawingInfo)
        Dim tPolygons As New ArrayList
        Dim i As Integer

        tPolygons = getPolyObj.findPolygons(5)
        For i = 0 To tPolygons.Count - 1
            If Not ListBox12.Items.Contains(CStr(tPolygons.Item(i))) Then
                ListBox12.Items.Add(CStr(tPolygons.Item(i)))
            End If
        Next

        tPolygons.Clear()
        tPolygons = getPolyObj.findPolygons(6)
        For i = 0 To tPolygons.Count - 1
            If Not ListBox13.Items.Contains(CStr(tPolygons.Item(i))) Then
                ListBox13.Items.Add(CStr(tPolygons.Item(i)))
            End If
        Next

        tPolygons.Clear()
        tPolygons = getPolyObj.findPolygons(7)
        For i = 0 To tPolygons.Count - 1
            If Not ListBox14.Items.Contains(CStr(tPolygons.Item(i))) Then
                ListBox14.Items.Add(CStr(tPolygons.Item(i)))
            End If
        Next

        tPolygons.Clear()
        tPolygons = getPolyObj.findPolygons(8)
        For i = 0 To tPolygons.Count - 1
            If Not ListBox15.Items.Contains(CStr(tPolygons.Item(i))) Then
                ListBox15.Items.Add(CStr(tPolygons.Item(i)))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds the reversed form of each entry so lookups succeed in either direction. Segment "AB"
    ''' gains "BA". Arc "AB on c" gains "BA on c", and "ABC on c" gains "CBA on c". Angle "BAC"
    ''' gains "CAB". Each new form is collected first and appended after its loop, so every loop
    ''' sees only the original entries.
    ''' </summary>
    Public Sub FinalUpdates(ByRef ListBox1 As System.Windows.Forms.ListBox, ByRef ListBox10 As System.Windows.Forms.ListBox, ByRef ListBox2 As System.Windows.Forms.ListBox, ByRef ListBox3 As System.Windows.Forms.ListBox)
        Dim i As Integer
        Dim temp As ArrayList

        Dim temp1, temp2 As String
        Dim tPackage() As String
        Dim tempString As String

        temp = New ArrayList

        For i = 0 To ListBox1.Items.Count - 1
            tempString = ListBox1.Items.Item(i).Substring(1, 1) & ListBox1.Items.Item(i).Substring(0, 1)
            If Not ListBox1.Items.Contains(tempString) Then
                temp.Add(tempString)
            End If
        Next
        For i = 0 To temp.Count - 1
            ListBox1.Items.Add(temp.Item(i))
        Next

        temp.Clear()

        For i = 0 To ListBox10.Items.Count - 1
            tPackage = ListBox10.Items.Item(i).Split(" ")
            If tPackage(0).Length = 2 Then
                ' Swaps the first two characters and keeps the rest, including " on " and the
                ' circle name.
                temp2 = ListBox10.Items.Item(i).Substring(1, 1) & ListBox10.Items.Item(i).Substring(0, 1) & ListBox10.Items.Item(i).Substring(2, ListBox10.Items.Item(i).Length - 2)
            ElseIf tPackage(0).Length = 3 Then
                temp2 = ListBox10.Items.Item(i).Substring(2, 1) & ListBox10.Items.Item(i).Substring(1, 1) & ListBox10.Items.Item(i).Substring(0, 1) & ListBox10.Items.Item(i).Substring(3, ListBox10.Items.Item(i).Length - 3)
            End If

            If Not ListBox10.Items.Contains(temp2) Then
                temp.Add(temp2)
            End If
        Next
        For i = 0 To temp.Count - 1
            ListBox10.Items.Add(temp.Item(i))
        Next

        temp.Clear()

        For i = 0 To ListBox2.Items.Count - 1
            ' Bare vertex letters have no reverse and are skipped.
            If ListBox2.Items.Item(i).Length > 1 Then
                temp1 = ListBox2.Items.Item(i).Substring(2, 1) & ListBox2.Items.Item(i).Substring(1, 1) & ListBox2.Items.Item(i).Substring(0, 1)
                If Not ListBox2.Items.Contains(temp1) Then
                    temp.Add(temp1)
                End If
            End If
        Next
        For i = 0 To temp.Count - 1
            ListBox2.Items.Add(temp.Item(i))
        Next

        temp.Clear()


        For i = 0 To ListBox3.Items.Count - 1

            ' Together with the next four forms, this covers all five other orders: "ABC" gains
            ' "BCA", "CAB", "ACB", "CBA" and "BAC".
            temp1 = ListBox3.Items.Item(i).Substring(1, 1) & ListBox3.Items.Item(i).Substring(2, 1) & ListBox3.Items.Item(i).Substring(0, 1)
            If Not ListBox3.Items.Contains(temp1) Then
                temp.Add(temp1)
            End If

            temp1 = ListBox3.Items.Item(i).Substring(2, 1) & ListBox3.Items.Item(i).Substring(0, 1) & ListBox3.Items.Item(i).Substring(1, 1)
            If Not ListBox3.Items.Contains(temp1) Then
                temp.Add(temp1)
            End If

            temp1 = ListBox3.Items.Item(i).Substring(0, 1) & ListBox3.Items.Item(i).Substring(2, 1) & ListBox3.Items.Item(i).Substring(1, 1)
            If Not ListBox3.Items.Contains(temp1) Then
                temp.Add(temp1)
            End If


            temp1 = ListBox3.Items.Item(i).Substring(2, 1) & ListBox3.Items.Item(i).Substring(1, 1) & ListBox3.Items.Item(i).Substring(0, 1)
            If Not ListBox3.Items.Contains(temp1) Then
                temp.Add(temp1)
            End If


            temp1 = ListBox3.Items.Item(i).Substring(1, 1) & ListBox3.Items.Item(i).Substring(0, 1) & ListBox3.Items.Item(i).Substring(2, 1)
            If Not ListBox3.Items.Contains(temp1) Then
                temp.Add(temp1)
            End If

        Next
        For i = 0 To temp.Count - 1
            ListBox3.Items.Add(temp.Item(i))
        Next
    End Sub

    ''' <summary>
    ''' Replaces the caller's DrawingInfo with a new DrawData, since it is passed ByRef, and copies
    ''' each list box into its matching collection. For each segment with no parent, it gathers the
    ''' endpoints of segments lying within it, drops its own two letters, and records the rest. With
    ''' "AC within ", "AB within AC" and "BC within AC", the gathered letters are "ABC", and "B
    ''' within AC" is stored.
    ''' </summary>
    Public Sub BuildDrawData(ByRef DrawingInfo As DrawData, ByVal ListBox1 As System.Windows.Forms.ListBox, ByVal ListBox2 As System.Windows.Forms.ListBox, ByVal ListBox3 As System.Windows.Forms.ListBox, ByVal ListBox5 As System.Windows.Forms.ListBox, ByVal ListBox6 As System.Windows.Forms.ListBox, ByVal ListBox7 As System.Windows.Forms.ListBox, ByVal ListBox8 As System.Windows.Forms.ListBox, ByVal ListBox9 As System.Windows.Forms.ListBox, ByVal ListBox10 As System.Windows.Forms.ListBox, ByVal ListBox11 As System.Windows.Forms.ListBox, ByVal ListBox12 As System.Windows.Forms.ListBox, ByVal ListBox13 As System.Windows.Forms.ListBox, ByVal ListBox14 As System.Windows.Forms.ListBox, ByVal ListBox15 As System.Windows.Forms.ListBox, ByVal GivenCommaList As System.Windows.Forms.ListBox, ByVal proveCommaList As System.Windows.Forms.ListBox)

        DrawingInfo = New DrawData

        Dim i As Integer

        For i = 0 To ListBox1.Items.Count - 1
            DrawingInfo.Segments.Add(ListBox1.Items(i))
        Next

        Dim tempStr As String

        For i = 0 To ListBox5.Items.Count - 1
            Dim temper() As String = Split(ListBox5.Items(i), " within ")

            If temper(1) = "" Then
                tempStr = ""
                Dim tStrs() As String
                Dim j As Integer
                For j = 0 To ListBox5.Items.Count - 1
                    tStrs = Split(ListBox5.Items(j), " within ")
                    If tStrs(1) = temper(0) Then
                        If tempStr.IndexOf(tStrs(0).Substring(0, 1)) = -1 Then
                            tempStr = tempStr & tStrs(0).Substring(0, 1)
                        End If
                        If tempStr.IndexOf(tStrs(0).Substring(1, 1)) = -1 Then
                            tempStr = tempStr & tStrs(0).Substring(1, 1)
                        End If
                    End If
                Next

                If tempStr <> "" Then
                    ' Replace removes every occurrence of each end letter, leaving only the
                    ' interior points.
                    tempStr = tempStr.Replace(temper(0).Substring(0, 1), "")
                    tempStr = tempStr.Replace(temper(0).Substring(1, 1), "")
                    DrawingInfo.SegmentWithinSegment.Add((tempStr & " within " & temper(0)))
                End If

            End If

        Next


        For i = 0 To ListBox6.Items.Count - 1
            DrawingInfo.Points.Add(ListBox6.Items(i))
        Next

        For i = 0 To ListBox8.Items.Count - 1
            DrawingInfo.PointsAvailable.Add(ListBox8.Items(i))
        Next

        For i = 0 To ListBox10.Items.Count - 1
            DrawingInfo.Arcs.Add(ListBox10.Items(i))
        Next

        For i = 0 To ListBox7.Items.Count - 1
            DrawingInfo.Circles.Add(ListBox7.Items(i))
        Next

        For i = 0 To ListBox9.Items.Count - 1
            DrawingInfo.PointsOnCircle.Add(ListBox9.Items(i))
        Next

        For i = 0 To ListBox2.Items.Count - 1
            DrawingInfo.Angles.Add(ListBox2.Items(i))
        Next

        For i = 0 To ListBox3.Items.Count - 1
            DrawingInfo.Triangles.Add(ListBox3.Items(i))
        Next

        For i = 0 To ListBox11.Items.Count - 1
            DrawingInfo.Quadrilaterals.Add(ListBox11.Items(i))
        Next

        For i = 0 To ListBox12.Items.Count - 1
            DrawingInfo.Pentagons.Add(ListBox12.Items(i))
        Next

        For i = 0 To ListBox13.Items.Count - 1
            DrawingInfo.Hexagons.Add(ListBox13.Items(i))
        Next

        For i = 0 To ListBox14.Items.Count - 1
            DrawingInfo.Heptagons.Add(ListBox14.Items(i))
        Next

        For i = 0 To ListBox15.Items.Count - 1
            DrawingInfo.Octagons.Add(ListBox15.Items(i))
        Next

        For i = 0 To GivenCommaList.Items.Count - 1
            DrawingInfo.Given.Add(GivenCommaList.Items.Item(i))
        Next

        For i = 0 To proveCommaList.Items.Count - 1
            DrawingInfo.Prove.Add(proveCommaList.Items.Item(i))
        Next
    End Sub

    ''' <summary>
    ''' Fills the available labels with the 26 capital letters A to Z, in order.
    ''' </summary>
    Public Sub PopulateLabels(ByRef listbox8 As System.Windows.Forms.ListBox)
        listbox8.Items.Clear()

        Dim letter As Integer
        For letter = 0 To 25
            listbox8.Items.Add(Chr(65 + letter))
        Next

    End Sub


    Public gKeywordList As ArrayList
    Public gCompleted As New CompletedProblems

    Public gFprintForSolver As New clsFprint

    ' Set the subject preference values.

    Public gShowStepByStep As Boolean = True
    Public gShowPaperExplanation As Boolean = True
    Public gShowPencil As Boolean = True

    Public gStepDetail As Integer = 1
    Public gExampleDifficulty As Integer = 1
    Public gRoundVar As Integer = 2


    Public gProblemMode As Integer = 1
    Public gProblemFontSize As Integer = 0
    Public gAutomaticDrawLabel As Boolean = False


    Public gShowAnswerOnly As Boolean = False

    Public gGraphInterval As Single = 1.0
    Public gGraphBackground As Integer = 0

    Public gShowXYAxis As Boolean = True
    Public gShowIntersection As Boolean = False
    Public gShowAreaBetweenCurve As Boolean = False
    Public gShowQuadrants As Boolean = False
    Public gShowShadeGraph As Boolean = True
    Public gLabelGrid As Integer = 0
    Public gGridStep As String = "1"
    Public gGridColor As Color = Color.FromArgb(132, 214, 255)
    Public gGraphRoundVar As Integer = 2
    Public gDataColor As Color = Color.FromArgb(33, 93, 198)

    Public gLabelGridPoints As Boolean = True
    Public gShowRegression As Boolean = True
    Public gShowGridScale As Boolean = True
    Public gShowAverageGrid As Boolean = False

    Public gGraphModeGrid As Integer = 0
    Public gShowHorizontalGrid As Boolean = True
    Public gTestDifficulty As Integer = 1
    Public gTestFont As Integer = 0
    Public gTestFontSize As Integer = 0
    Public gMCOptions As Integer = 2

    Public globalSubjIdsHash As New Hashtable
    Public globalSubjIds As New ArrayList

    Public gTranslations As New ArrayList

    Public gPageisLoaded As Boolean = False

    ''' <summary>
    ''' Built once when the module initializes. GetDBData and ExecuteSQL each open and close a new
    ''' connection with it on every call.
    ''' </summary>
    Public ConnectionString As String = "PROVIDER=Microsoft.Jet.OLEDB.4.0;DATA SOURCE=" & VB6.GetPath & "\Resources\db.mdb;"

    Public DEV_MODE As Boolean = False

    Public IS_TRIAL As Boolean = False
    Public TRIAL_LENGTH As Integer = 15

    Public REGISTER_ME As Boolean = False

    ''' <summary>
    ''' Read by AddHyperLink as term pairs, with terms at even indices in ascending order. While it
    ''' is Nothing, no word gets a link.
    ''' </summary>
    Public GlossaryText() As String

    Public regKey As Microsoft.Win32.RegistryKey
    Public gVersionNumber As String

    Public gSerialURL As String


End Module
