' Options dialog that loads global settings into its controls, lets the user edit them on five tab
' buttons that each reveal one panel, and writes them back only when OK passes validation. The
' caller sets WhichOption before showing the form to pick the starting tab and reads ClickOk
' afterwards to learn whether the settings were applied. Tab selection lives in each tab button's
' Selected flag: ChangePanel sets those flags, and SelectScreen, ButtonHelp_Click and the reset
' link all branch on them. Because of that, ChangePanel must run before SelectScreen. Until
' ApplyOptions runs, edits stay in the controls and the globals are untouched.
Imports Lybra
Partial Public Class frmOptions

    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Starting tab chosen in the Load handler: 0 General, 1 Problem, 2 Graph, 3 Test, 6 Data;
    ''' other values call no ChangePanel.
    ''' </summary>
    Public WhichOption As Integer
    ''' <summary>
    ''' Set True only after all three text checks pass and ApplyOptions has run; Cancel does not
    ''' touch it.
    ''' </summary>
    Public ClickOk As Boolean

    Friend WithEvents ButtonCancel As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents ButtonOK As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents GridColorSet As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents ButtonHelp As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox13 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox14 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox15 As System.Windows.Forms.CheckBox
    Friend WithEvents OptionScreen6 As Lybra.Forms.Controls.HoverButtonBand
    Friend WithEvents OptionScreen1 As Lybra.Forms.Controls.HoverButtonBand
    Friend WithEvents OptionScreen2 As Lybra.Forms.Controls.HoverButtonBand
    Friend WithEvents DifficultyCombo As FlatComboBox.FlatComboBox
    Friend WithEvents DetailCombo As FlatComboBox.FlatComboBox
    Friend WithEvents CheckShowSteps As System.Windows.Forms.CheckBox
    Friend WithEvents CheckShowExplanations As System.Windows.Forms.CheckBox
    Friend WithEvents CheckShowPencil As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox

    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetColor(ThemeColorSet1, Color.FromArgb(122, 161, 230))
        SetColor(ThemeColorSet2, Color.FromArgb(200, 78, 78))
        SetColor(ThemeColorSet3, Color.FromArgb(125, 125, 172))
        SetColor(ThemeColorSet4, Color.FromArgb(108, 164, 108))
        SetColor(ThemeColorSet5, Color.FromArgb(105, 166, 166))
        SetColor(ThemeColorSet6, Color.FromArgb(196, 109, 154))
        SetColor(ThemeColorSet7, Color.FromArgb(200, 149, 97))

        ' Only the starting tab is selected here; SelectScreen then shows its panel and SetupLoad
        ' fills every tab's controls, whichever tab is visible.
        If WhichOption = 0 Then
            ChangePanel(GeneralTab)
        ElseIf WhichOption = 1 Then
            ChangePanel(ProblemTab)
        ElseIf WhichOption = 2 Then
            ChangePanel(GraphTab)
            ' In the graphing build the dialog shows only the Graph panel: tab buttons and
            ' backgrounds are hidden, the panel moves up 12 pixels and the form shrinks by the
            ' same 12.
            If ProductInfo.isGraphing Then
                GeneralTab.Visible = False
                ProblemTab.Visible = False
                GraphTab.Visible = False
                TestTab.Visible = False
                DataTab.Visible = False
                Back1.Visible = False
                Back2.Visible = False
                Back3.Visible = False
                Back4.Visible = False
                Back5.Visible = False
                OptionScreen2.Top -= 12
                Me.Height -= 12
                ' OK takes Cancel's old spot before Cancel moves into Help's, so this order
                ' matters; Help is then hidden.
                ButtonOK.Location = ButtonCancel.Location
                ButtonCancel.Location = ButtonHelp.Location
                ButtonHelp.Visible = False
            End If

        ElseIf WhichOption = 3 Then
            ChangePanel(TestTab)
        ElseIf WhichOption = 6 Then
            ChangePanel(DataTab)
        End If

        SelectScreen()
        SetupLoad()
    End Sub

    ''' <summary>
    ''' Copies globals into controls, the inverse of ApplyOptions; each control read there needs a
    ''' matching line here so an unchanged dialog writes back the same values.
    ''' </summary>
    Private Sub SetupLoad()
        'General Tab'
        CheckShowSteps.Checked = gShowStepByStep
        CheckShowExplanations.Checked = gShowPaperExplanation
        ' Setting this raises CheckShowAnswerOnly_CheckedChanged, so when gShowAnswerOnly is True
        ' the two boxes set just above are cleared and disabled again.
        CheckShowAnswerOnly.Checked = gShowAnswerOnly
        CheckShowPencil.Checked = gShowPencil
        DetailCombo.SelectedIndex = gStepDetail
        DifficultyCombo.SelectedIndex = gExampleDifficulty

        'Problem Tab'
        RoundVarText.Text = gRoundVar
        If gProblemMode = 1 Then RadioButton1.Checked = True Else RadioButton2.Checked = True
        PaperFontSizeCombo.SelectedIndex = gProblemFontSize

        'Graph Tab'
        SetColor(GridColorSet, gGridColor)


        GraphCombo.SelectedIndex = gGraphBackground
        CheckBox9.Checked = gShowXYAxis
        CheckBox5.Checked = gShowIntersection
        CheckBox6.Checked = gShowQuadrants
        CheckBox12.Checked = gShowShadeGraph
        ' Any interval other than 1 shows as checked, matching ApplyOptions, which stores
        ' 3.1415927 when checked and 1 otherwise.
        If gGraphInterval <> 1 Then CheckBox1.Checked = True Else CheckBox1.Checked = False
        GraphLabel.SelectedIndex = gLabelGrid
        TextBox1.Text = gGridStep
        TextBox4.Text = gGraphRoundVar


        'Data Tab'
        SetColor(DataColorSet, gDataColor)
        CheckBox13.Checked = gLabelGridPoints
        CheckBox15.Checked = gShowRegression
        CheckBox10.Checked = gShowGridScale
        CheckBox14.Checked = gShowAverageGrid
        DataGridCombo.SelectedIndex = gGraphModeGrid
        CheckBox3.Checked = gShowHorizontalGrid

        'Test Tab'
        Difficulty2Combo.SelectedIndex = gTestDifficulty
        FontCombo.SelectedIndex = gTestFont
        FontSizeCombo.SelectedIndex = gTestFontSize
        MCCombo.SelectedIndex = gMCOptions

    End Sub

    ''' <summary>
    ''' Evaluates the box's text as an expression and accepts it only if the result is numeric,
    ''' finite, inside MinValue..MaxValue and, when asked, whole. On failure it shows ErrMsg and
    ''' focuses the box. The evaluated number is not written back, so ApplyOptions stores the text
    ''' as typed.
    ''' </summary>
    Private Function CheckTextBox(ByVal GetTB As System.Windows.Forms.TextBox, ByVal ErrMsg As String, ByVal Title As String, ByVal MinValue As Single, ByVal MaxValue As Single, ByVal MustBeInteger As Boolean) As Boolean
        CheckTextBox = True
        Dim testans As String = "NaN"

        MainForm.Cursor = Cursors.WaitCursor
        ' An exception leaves testans at "NaN", so text that cannot be evaluated fails below; the
        ' cursor is restored after the Try either way.
        Try
            testans = CStr(EvaluateExpression(GetTB.Text))
        Catch ex As Exception

        End Try

        MainForm.Cursor = Cursors.Default
        If Not IsNumeric(testans) Or testans = "Infinity" Or testans = "NaN" Then
            CheckTextBox = False
        Else
            ' Math.Round rounds, so a fractional value differs from it: "2.5" gives 2.5 <> 2 and fails
            ' when MustBeInteger. The range check runs only when that test passes or is not
            ' needed. Both bounds are inclusive, so 0.1 and 25 pass.
            If MustBeInteger AndAlso CDbl(testans) <> Math.Round(CDbl(testans)) Then CheckTextBox = False Else If CSng(testans) < MinValue Or CSng(testans) > MaxValue Then CheckTextBox = False
        End If


        If CheckTextBox = False Then
            FMsgBox(ErrMsg, 0, Title, 1, False)
            GetTB.Focus()
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        ' Plain And evaluates all three checks, so every invalid box shows its own message and
        ' focus ends on the last one that failed; OK does nothing until all pass.
        If CheckTextBox(TextBox1, "Increment must be a number greater than .1, and less than or equal to 25.", "Increment", 0.1, 25, False) _
        And CheckTextBox(TextBox4, "Rounding Digits must be an integer greater than or equal to 0, and less than 10.", "Rounding Digits", 0, 9, True) _
        And CheckTextBox(RoundVarText, "Rounding Digits must be an integer greater than or equal to 0, and less than 10.", "Rounding Digits", 0, 9, True) Then
            ApplyOptions()
            ClickOk = True
            Me.Close()
        End If
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes controls back to globals; it runs only from ButtonOK_Click after validation.
    ''' </summary>
    Private Sub ApplyOptions()

        'General Tab'
        gShowStepByStep = CheckShowSteps.Checked
        gShowPaperExplanation = CheckShowExplanations.Checked
        gShowAnswerOnly = CheckShowAnswerOnly.Checked
        gShowPencil = CheckShowPencil.Checked
        gStepDetail = DetailCombo.SelectedIndex
        gExampleDifficulty = DifficultyCombo.SelectedIndex

        'Problem Tab'
        gRoundVar = RoundVarText.Text
        If RadioButton1.Checked Then gProblemMode = 1 Else gProblemMode = 2
        gProblemFontSize = PaperFontSizeCombo.SelectedIndex

        'Graph Tab'
        gGraphBackground = GraphCombo.SelectedIndex
        gShowXYAxis = CheckBox9.Checked
        gShowIntersection = CheckBox5.Checked
        gShowQuadrants = CheckBox6.Checked
        gShowShadeGraph = CheckBox12.Checked
        If CheckBox1.Checked Then gGraphInterval = 3.1415927F Else gGraphInterval = 1
        gLabelGrid = GraphLabel.SelectedIndex
        gGridStep = TextBox1.Text
        ' BackColor1 holds whatever SetColor last applied, from the global at load, the color
        ' dialog or the reset link.
        gGridColor = GridColorSet.BackColor1

        gGraphRoundVar = TextBox4.Text


        'Data Tab'
        gLabelGridPoints = CheckBox13.Checked
        gDataColor = DataColorSet.BackColor1
        gShowRegression = CheckBox15.Checked
        gShowGridScale = CheckBox10.Checked
        gShowAverageGrid = CheckBox14.Checked
        gGraphModeGrid = DataGridCombo.SelectedIndex
        gShowHorizontalGrid = CheckBox3.Checked

        'Test Tab'
        gTestDifficulty = Difficulty2Combo.SelectedIndex
        gTestFont = FontCombo.SelectedIndex
        gTestFontSize = FontSizeCombo.SelectedIndex
        gMCOptions = MCCombo.SelectedIndex
    End Sub

    ''' <summary>
    ''' Shared by the grid and data color buttons; sender is late-bound, so any button with
    ''' BackColor1 works.
    ''' </summary>
    Private Sub GridColorSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridColorSet.Click, DataColorSet.Click
        ColorDialog1.FullOpen = True
        ColorDialog1.Color = CType(sender.BackColor1, System.Drawing.Color)
        ' The dialog result is ignored. On Cancel the dialog's Color still holds the button's
        ' current color, so SetColor just reapplies it.
        ColorDialog1.ShowDialog()


        SetColor(sender, ColorDialog1.Color)

    End Sub

    ''' <summary>
    ''' Restores defaults only for the controls under the currently selected tab; other tabs keep
    ''' their edits, and nothing reaches the globals until OK.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        If GeneralTab.Selected Then
            'General Tab'
            CheckBox2.Checked = True
            CheckBox4.Checked = True
            CheckBox7.Checked = True
            CheckBox8.Checked = True
            CheckBox11.Checked = True
        ElseIf ProblemTab.Selected Then
            'Problem Tab'
            CheckShowSteps.Checked = True
            CheckShowExplanations.Checked = True
            CheckShowAnswerOnly.Checked = False
            CheckShowPencil.Checked = True
            DetailCombo.SelectedIndex = 1
            DifficultyCombo.SelectedIndex = 1
            RoundVarText.Text = 2
            RadioButton1.Checked = True
            PaperFontSizeCombo.SelectedIndex = 0
        ElseIf GraphTab.Selected Then
            'Graph Tab'
            GraphCombo.SelectedIndex = 0
            CheckBox9.Checked = True
            CheckBox5.Checked = False
            CheckBox6.Checked = False
            CheckBox12.Checked = True
            CheckBox1.Checked = False
            GraphLabel.SelectedIndex = 0
            TextBox1.Text = 1
            SetColor(GridColorSet, Color.FromArgb(132, 214, 255))
            TextBox4.Text = 2

        ElseIf TestTab.Selected Then
            'Test Tab'
            Difficulty2Combo.SelectedIndex = 1
            FontCombo.SelectedIndex = 0
            FontSizeCombo.SelectedIndex = 0
            MCCombo.SelectedIndex = 2
        ElseIf DataTab.Selected Then
            'Data Tab'
            SetColor(DataColorSet, Color.FromArgb(33, 93, 198))

            CheckBox13.Checked = True
            CheckBox15.Checked = True
            CheckBox10.Checked = True
            CheckBox14.Checked = False
            DataGridCombo.SelectedIndex = 0
            CheckBox3.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Hides all five panels, then shows the one matching the selected tab: General shows
    ''' OptionScreen4, Problem 1, Graph 2, Test 3, Data 6. If no tab is Selected, all stay hidden.
    ''' </summary>
    Private Sub SelectScreen()
        'Change the Screen'
        OptionScreen1.Visible = False
        OptionScreen2.Visible = False
        OptionScreen3.Visible = False
        OptionScreen4.Visible = False
        OptionScreen6.Visible = False

        If GeneralTab.Selected Then
            OptionScreen4.Visible = True
        ElseIf ProblemTab.Selected Then
            OptionScreen1.Visible = True
        ElseIf GraphTab.Selected Then
            OptionScreen2.Visible = True
        ElseIf TestTab.Selected Then
            OptionScreen3.Visible = True
        ElseIf DataTab.Selected Then
            OptionScreen6.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Opens the help page anchor that matches the selected tab; with no tab selected nothing
    ''' opens.
    ''' </summary>
    Private Sub ButtonHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonHelp.Click
        If GeneralTab.Selected Then
            LaunchHelp("Options.htm")
        ElseIf ProblemTab.Selected Then
            LaunchHelp("Options.htm#Problem_Options")
        ElseIf GraphTab.Selected Then
            LaunchHelp("Options.htm#Graph_Options")
        ElseIf TestTab.Selected Then
            LaunchHelp("Options.htm#Test_Options")
        ElseIf DataTab.Selected Then
            LaunchHelp("Options.htm#Data_Options")
        End If

    End Sub

#Region "Option Screens"

    ''' <summary>
    ''' Shared by all five tab buttons; sender is converted implicitly to the button type
    ''' ChangePanel expects.
    ''' </summary>
    Private Sub GeneralTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProblemTab.Click, GraphTab.Click, TestTab.Click, DataTab.Click, GeneralTab.Click
        ChangePanel(sender)
        SelectScreen()
    End Sub

    ''' <summary>
    ''' Clears every tab to unselected at height 23, then raises the chosen one to 24 so it stands
    ''' one pixel taller. Refresh repaints all five at once, so the old and new tabs change
    ''' together.
    ''' </summary>
    Private Sub ChangePanel(ByVal getTab As Lybra.Forms.Controls.HoverGradientButton)
        GeneralTab.Selected = False
        GeneralTab.Height = 23
        ProblemTab.Selected = False
        ProblemTab.Height = 23
        GraphTab.Selected = False
        GraphTab.Height = 23
        TestTab.Selected = False
        TestTab.Height = 23
        DataTab.Selected = False
        DataTab.Height = 23


        getTab.Selected = True
        getTab.Height = 24


        GeneralTab.Refresh()
        ProblemTab.Refresh()
        GraphTab.Refresh()
        TestTab.Refresh()
        DataTab.Refresh()
    End Sub

#End Region

    Private Sub ThemeColorSet1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThemeColorSet1.Click

    End Sub

    Private Sub ThemeColorSet2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThemeColorSet2.Click

    End Sub

    Private Sub QuickTipsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuickTipsButton.Click
        ' Only a Yes answer changes anything; values are reset in the stored key, not in any form
        ' state.
        If FMsgBox("Would you like to reset all the Quick Tips to show again?", MsgBoxStyle.YesNo, "Reset Quick Tips", 0, False) = MsgBoxResult.Yes Then
            ' Each tip shows while its QuickTip* flag reads False, and sets it True once shown.
            For Each TipName As String In regKey.GetValueNames()
                If TipName.StartsWith("QuickTip") Then regKey.SetValue(TipName, False)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Keeps answer-only exclusive with steps and explanations: checking it clears and disables
    ''' both, and unchecking it re-enables them without restoring their earlier checks.
    ''' </summary>
    Private Sub CheckShowAnswerOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckShowAnswerOnly.CheckedChanged
        If CheckShowAnswerOnly.Checked Then
            CheckShowSteps.Checked = False
            CheckShowSteps.Enabled = False
            CheckShowExplanations.Checked = False
            CheckShowExplanations.Enabled = False
        Else
            CheckShowSteps.Enabled = True
            CheckShowExplanations.Enabled = True

        End If

    End Sub


End Class
