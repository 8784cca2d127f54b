' Lets the user pick print options for whichever owner form opened it, then pushes those options
' onto that owner and asks it to print, preview or run page setup. The caller sets PrintWhat
' before the form loads; every handler branches on that string and casts Me.Owner to the form type
' the branch expects. The Load handler relabels or hides the shared controls for each target.
' SetOptions copies the checkbox, radio and text choices into the owner's print properties, and
' the Print and Preview handlers call it first so the owner prints with the current settings.
Imports Lybra.Forms.Controls
Public Class frmPrint

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Selects the owner type and the option set. The recognised values are "Problem", "Graph",
    ''' "Grid", "Document", "Data", "Test" and "PT". It must be set before Load runs, because Load
    ''' reads it only once. With any other value the buttons do nothing, except that Print still
    ''' closes the form.
    ''' </summary>
    Public PrintWhat As String = ""


    ''' <summary>
    ''' "Problem" has no branch here, so it keeps the designer's layout and captions. CheckBox3 is
    ''' reused with a different caption for each target.
    ''' </summary>
    Private Sub frmPrint_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If PrintWhat = "Graph" Then

            CheckBox3.Text = "Print Graph Legend"

        ElseIf PrintWhat = "Grid" Then

            ' Grid mode starts from this light blue as the grid color. It narrows the form to 336
            ' pixels, moves it 103 pixels right, and shows GridPanel in place of the header and
            ' footer controls it hides.
            SetColor(DataColorSet, Color.FromArgb(132, 214, 255))
            Me.Width = 336
            Me.Left = Me.Left + 103
            OptionScreen3.Visible = False
            HoverButtonBand1.Visible = False
            GridPanel.Visible = True
        ElseIf PrintWhat = "Document" Then
            ' Documents have no third option, so the footer checkbox moves into CheckBox3's place
            ' before that box is hidden.
            CheckBox2.Left = CheckBox3.Left
            CheckBox3.Visible = False

        ElseIf PrintWhat = "Data" Then

            CheckBox3.Text = "Print Student Data"

        ElseIf PrintWhat = "Test" Then

            CheckBox3.Text = "Print Answer Sheet"

        ElseIf PrintWhat = "PT" Then

            CheckBox3.Text = "Print Outline Detail"

        End If
    End Sub

    Private Sub CancelItButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelItButton.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Turns the header text into the owner's markup. Each tab becomes "&lt;T&gt; &lt;t&gt;". Each
    ''' CRLF-separated line is wrapped in a black color run, and every line after the first is also
    ''' wrapped in &lt;N&gt;...&lt;n&gt;.
    ''' </summary>
    Private Function ConvertHeader(ByVal getStr As String) As String
        getStr = getStr.Replace(vbTab, "<T> <t>")
        ' The text is split before getStr is overwritten at i = 0, so PHA keeps the original
        ' lines. For example, "A"+Tab+"B"+CRLF+"C" gives the pieces "A<T> <t>B" and "C". The
        ' result is then "<C><I>-16777216<i>A<T> <t>B<c><N><C><I>-16777216<i>C<c><n>", because
        ' Color.Black.ToArgb is -16777216.
        Dim PHA() As String = Split(getStr, vbCrLf)
        Dim i As Integer
        For i = 0 To PHA.Length - 1
            If i = 0 Then
                getStr = "<C><I>" & Color.Black.ToArgb & "<i>" & PHA(0) & "<c>"
            Else
                getStr = getStr & "<N><C><I>" & Color.Black.ToArgb & "<i>" & PHA(i) & "<c><n>"
            End If

        Next i
        Return getStr
    End Function
    ''' <summary>
    ''' SetOptions must run before DoPrint so the owner reads the settings currently shown here. The
    ''' implicit cast of Owner assumes it is the form type that matches PrintWhat, and the
    ''' assignment throws if it is not.
    ''' </summary>
    Private Sub PrintButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        SetOptions()
        If PrintWhat = "Problem" Then
            Dim form As frmPaper
            form = Me.Owner
            form.DoPrint()
            form = Nothing
        ElseIf PrintWhat = "Graph" Then
            Dim form As frmGraph
            form = Me.Owner
            form.DoPrint()
            form = Nothing
        ElseIf PrintWhat = "Grid" Then
            Dim form As frmGraph
            form = Me.Owner
            ' Grid printing uses frmGraph's second print routine, not the one used for "Graph".
            form.DoPrint2()
            form = Nothing
        ElseIf PrintWhat = "Document" Then
            Dim form As frmMathWord
            form = Me.Owner
            form.DoPrint()
            form = Nothing
        ElseIf PrintWhat = "Data" Then
            Dim form As frmDB
            form = Me.Owner
            form.DoPrint()
            form = Nothing
        ElseIf PrintWhat = "Test" Then
            Dim form As frmTest
            form = Me.Owner
            form.DoPrint()
            form = Nothing
        ElseIf PrintWhat = "PT" Then
            Dim form As frmPracticeTest
            form = Me.Owner
            form.DoPrint()
            form = Nothing
        End If
        ' The dialog closes after any Print click, including when PrintWhat matched no branch.
        Me.Close()
    End Sub
    ''' <summary>
    ''' Writes this form's choices onto the owner's print properties. An unchecked CheckBox1 means
    ''' no header, sent as an empty string. RadioButton1 means the header goes on the first page
    ''' only, and RadioButton2 means every page.
    ''' </summary>
    Private Sub SetOptions()
        If PrintWhat = "Problem" Then
            Dim form As frmPaper
            form = Me.Owner
            If CheckBox1.Checked = False Then
                form.PrintHeader = ""
            Else
                form.PrintHeader = ConvertHeader(TextBox1.Text.Trim)
            End If
            ' CheckBox3's meaning depends on the target. It sets explanations here, the legend for
            ' Graph and Data, the answer sheet for Test and PrintDiffNum for PT.
            form.PrintExplanations = CheckBox3.Checked
            form.PrintFooter = CheckBox2.Checked
            If RadioButton1.Checked Then
                form.PrintHeaderFirstPageOnly = True
            Else
                form.PrintHeaderFirstPageOnly = False
            End If
            form = Nothing
        ElseIf PrintWhat = "Graph" Then
            Dim form As frmGraph
            form = Me.Owner
            If CheckBox1.Checked = False Then
                form.PrintHeader = ""
            Else
                form.PrintHeader = ConvertHeader(TextBox1.Text.Trim)
            End If
            form.PrintLegend = CheckBox3.Checked
            form.PrintFooter = CheckBox2.Checked
            If RadioButton1.Checked Then
                form.PrintHeaderFirstPageOnly = True
            Else
                form.PrintHeaderFirstPageOnly = False
            End If
            form = Nothing
        ElseIf PrintWhat = "Grid" Then
            Dim form As frmGraph
            form = Me.Owner
            ' Each radio button maps to a fixed value: RB1 gives 10, RB2 gives 15, RB3 gives 20
            ' and RB4 gives 25. If none is checked, the owner's PrintGridDimensions is left
            ' unchanged. Grid mode sets no header or footer.
            If RB1.Checked Then
                form.PrintGridDimensions = 10
            ElseIf RB2.Checked Then
                form.PrintGridDimensions = 15
            ElseIf RB3.Checked Then
                form.PrintGridDimensions = 20
            ElseIf RB4.Checked Then
                form.PrintGridDimensions = 25
            End If
            form.PrintGridColor = DataColorSet.BackColor1
            form = Nothing
        ElseIf PrintWhat = "Document" Then
            ' Document has no CheckBox3 option, matching the box hidden in Load.
            Dim form As frmMathWord
            form = Me.Owner
            If CheckBox1.Checked = False Then
                form.PrintHeader = ""
            Else
                form.PrintHeader = ConvertHeader(TextBox1.Text.Trim)
            End If

            form.PrintFooter = CheckBox2.Checked
            If RadioButton1.Checked Then
                form.PrintHeaderFirstPageOnly = True
            Else
                form.PrintHeaderFirstPageOnly = False
            End If
            form = Nothing
        ElseIf PrintWhat = "Data" Then
            Dim form As frmDB
            form = Me.Owner
            If CheckBox1.Checked = False Then
                form.PrintHeader = ""
            Else
                form.PrintHeader = ConvertHeader(TextBox1.Text.Trim)
            End If
            form.PrintLegend = CheckBox3.Checked
            form.PrintFooter = CheckBox2.Checked
            If RadioButton1.Checked Then
                form.PrintHeaderFirstPageOnly = True
            Else
                form.PrintHeaderFirstPageOnly = False
            End If
            form = Nothing
        ElseIf PrintWhat = "Test" Then
            Dim form As frmTest
            form = Me.Owner
            If CheckBox1.Checked = False Then
                form.PrintHeader = ""
            Else
                form.PrintHeader = ConvertHeader(TextBox1.Text.Trim)
            End If
            form.PrintAnswerSheet = CheckBox3.Checked
            form.PrintFooter = CheckBox2.Checked
            If RadioButton1.Checked Then
                form.PrintHeaderFirstPageOnly = True
            Else
                form.PrintHeaderFirstPageOnly = False
            End If
            form = Nothing
        ElseIf PrintWhat = "PT" Then
            Dim form As frmPracticeTest
            form = Me.Owner
            If CheckBox1.Checked = False Then
                form.PrintHeader = ""
            Else
                form.PrintHeader = ConvertHeader(TextBox1.Text.Trim)
            End If

            form.PrintDiffNum = CheckBox3.Checked
            form.PrintFooter = CheckBox2.Checked
            If RadioButton1.Checked Then
                form.PrintHeaderFirstPageOnly = True
            Else
                form.PrintHeaderFirstPageOnly = False
            End If
            form = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Like Print, this applies the options first, but it leaves the dialog open so the user can
    ''' adjust the options and preview again.
    ''' </summary>
    Private Sub PreviewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviewButton.Click
        SetOptions()
        If PrintWhat = "Problem" Then
            Dim form As frmPaper
            form = Me.Owner
            form.PrintPreview()
            form = Nothing
        ElseIf PrintWhat = "Graph" Then
            Dim form As frmGraph
            form = Me.Owner
            form.PrintPreview()
            form = Nothing
        ElseIf PrintWhat = "Grid" Then
            Dim form As frmGraph
            form = Me.Owner
            form.PrintPreview2()
            form = Nothing
        ElseIf PrintWhat = "Document" Then
            Dim form As frmMathWord
            form = Me.Owner
            form.PrintPreview()
            form = Nothing
        ElseIf PrintWhat = "Data" Then
            Dim form As frmDB
            form = Me.Owner
            form.PrintPreview()
            form = Nothing
        ElseIf PrintWhat = "Test" Then
            Dim form As frmTest
            form = Me.Owner
            form.PrintPreview()
            form = Nothing
        ElseIf PrintWhat = "PT" Then
            Dim form As frmPracticeTest
            form = Me.Owner
            form.PrintPreview()
            form = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Page setup goes straight to the owner without SetOptions, so it does not depend on the
    ''' current checkbox state.
    ''' </summary>
    Private Sub SetupButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetupButton.Click
        If PrintWhat = "Problem" Then
            Dim form As frmPaper
            form = Me.Owner
            form.PageSetup()
            form = Nothing
        ElseIf PrintWhat = "Graph" Then
            Dim form As frmGraph
            form = Me.Owner
            form.PageSetup()
            form = Nothing
        ElseIf PrintWhat = "Grid" Then
            Dim form As frmGraph
            form = Me.Owner
            form.PageSetup2()
            form = Nothing
        ElseIf PrintWhat = "Document" Then
            Dim form As frmMathWord
            form = Me.Owner
            form.PageSetup()
            form = Nothing
        ElseIf PrintWhat = "Data" Then
            Dim form As frmDB
            form = Me.Owner
            form.PageSetup()
            form = Nothing
        ElseIf PrintWhat = "Test" Then
            Dim form As frmTest
            form = Me.Owner
            form.PageSetup()
            form = Nothing
        ElseIf PrintWhat = "PT" Then
            Dim form As frmPracticeTest
            form = Me.Owner
            form.PageSetup()
            form = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The header text and the first-page or every-page choice are only editable while a header is
    ''' requested.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        TextBox1.Enabled = CheckBox1.Checked
        RadioButton1.Enabled = CheckBox1.Checked
        RadioButton2.Enabled = CheckBox1.Checked
    End Sub


    ''' <summary>
    ''' The sender is late-bound to read BackColor1, so this handler assumes a control exposing that
    ''' property. The dialog's result is not checked. On Cancel, ColorDialog1.Color keeps the value
    ''' set just before ShowDialog, so the current color is passed to SetColor again.
    ''' </summary>
    Private Sub DataColorSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataColorSet.Click
        ColorDialog1.FullOpen = True
        ColorDialog1.Color = sender.BackColor1
        ColorDialog1.ShowDialog()
        SetColor(sender, ColorDialog1.Color)
    End Sub
End Class
