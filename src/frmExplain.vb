' Shows a block of marked-up explanation text in a window sized to fit it. Callers set the public
' fields before the form loads. Load wraps ExplainText into lines with a clsFprint measurer, sizes
' the window to the measured height and prints each line onto ExplainArea. QuickTip and
' IsDefinition choose the icons and checkbox shown, and LocalWizHelp and LocalWizExtraSteps enable
' the Help and More Detail buttons, which pass those strings to LaunchHelp or AssistantText.
Imports System.Drawing.Bitmap
Imports Lybra.Drawing.Text

Public Class frmExplain
    Inherits System.Windows.Forms.Form

    Public ExplainText As String

    Public ThisIsMoreDetail As Boolean = False
    Public LocalWizHelp As String = ""
    Public LocalWizExtraSteps As String = ""
    Public QuickTip As Integer = 0
    Public IsDefinition As Boolean = False

    ''' <summary>
    ''' Only supplies a Graphics for measuring words while wrapping, so one pixel is enough.
    ''' </summary>
    Dim TempBitmap = New System.Drawing.Bitmap(1, 1, Imaging.PixelFormat.Format24bppRgb)
    Dim PaperBitmap As System.Drawing.Bitmap = New System.Drawing.Bitmap(1, 1, Imaging.PixelFormat.Format24bppRgb)
    ''' <summary>
    ''' Load sets this when QuickTip is 10 or more, so words are added without going through
    ''' AddHyperLink.
    ''' </summary>
    Public SkipHypers As Boolean = False

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Load sizes the window for the designed 458-wide ExplainArea; a font-based rescale of the
        ' children (other font metrics than the designer's) would leave the text wider than the window.
        Me.AutoScale = False
    End Sub

    Private Sub frmExplain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If LocalWizHelp <> "" And IsDefinition = False Then
            Me.ButtonHelp.Visible = True
        End If
        If LocalWizExtraSteps.Trim <> "" And ThisIsMoreDetail = False And Me.IsDefinition = False Then
            Me.ButtonMoreDetail.Visible = True
        End If

        ' Any positive QuickTip shows the checkbox and image 1; a definition without a QuickTip
        ' gets image 0 instead.
        If QuickTip > 0 Then
            Me.CheckBox1.Visible = True
            Me.CheckBox1.Top += 50
            Me.PictureBox1.Visible = True
            Me.PictureBox1.Parent = Me.ExplainArea
            Me.PictureBox1.Image = Me.ImageList1.Images.Item(1)
        ElseIf Me.IsDefinition = True Then
            Me.PictureBox1.Visible = True
            Me.PictureBox1.Parent = Me.ExplainArea
            Me.PictureBox1.Image = Me.ImageList1.Images.Item(0)
        End If

        ' The second image sits below the text: 107 pixels lower for QuickTip 11, and a net 88
        ' pixels lower for 10, 12 and 15.
        If QuickTip >= 10 Then
            Me.SkipHypers = True
            Me.PictureBox2.Visible = True
            Me.PictureBox2.Parent = Me.ExplainArea
            Me.PictureBox2.Top += 107
            If QuickTip = 10 Then
                Me.PictureBox2.Image = Me.ImageList1.Images.Item(2)
                Me.PictureBox2.Top -= 19
            ElseIf QuickTip = 11 Then
                Me.PictureBox2.Image = Me.ImageList1.Images.Item(5)
            ElseIf QuickTip = 12 Then
                Me.PictureBox2.Image = Me.ImageList1.Images.Item(3)
                Me.PictureBox2.Top -= 19
            ElseIf QuickTip = 15 Then
                Me.PictureBox2.Image = Me.ImageList1.Images.Item(4)
                Me.PictureBox2.Top -= 19
            End If
        End If

        Dim P As New clsFprint
        Dim LineText As String = ""
        Dim HeightString As Integer
        P.X = 5
        P.Y = -12
        P.ObjectDimensions.X = Me.ExplainArea.Width
        P.ObjectDimensions.Y = Me.ExplainArea.Height
        P.Font = New System.Drawing.Font("Arial", 12, System.Drawing.FontStyle.Bold)
        P.ForeColor = System.Drawing.Color.FromArgb(33, 93, 198)
        P.CTagColor = System.Drawing.Color.Red
        P.HyperLinkLocation = Me.ExplainArea
        ' The trimmed copy is not kept: the quick tips end with "<VBCRLF> <VBCRLF> ", and that
        ' last space adds the blank line below the text that holds PictureBox2.
        ExplainText.Trim()

        Dim Lines As New ArrayList
        Dim tempstring As String
        ' Splits on single spaces, so a double space yields an empty token, and each "<VBCRLF>"
        ' token marks a forced break.
        Dim TempList() As String = ExplainText.Split(CChar(" "))
        Dim MeasureGraphics As Graphics = Graphics.FromImage(Me.TempBitmap)
        tempstring = ""

        ' Each word is tried on the current line, and a break token or a failed fit flushes the
        ' line first. A line opened with <C> but not closed gets "<c>" appended, so each stored
        ' line carries its own closing colour tag.
        For i As Integer = 0 To TempList.Length - 1
            tempstring = LineText & TempList(i)
            If tempstring.StartsWith("<C>") And tempstring.IndexOf("<c>") = -1 Then
                tempstring = tempstring & "<c>"
            End If
            If TempList(i) = "<VBCRLF>" Or Not P.checkHorizontalFit(tempstring, MeasureGraphics, 10) Then
                'Need to split here...
                If LineText.Trim.StartsWith("<C>") And LineText.Trim.IndexOf("<c>") = -1 Then
                    Lines.Add(LineText.Trim & "<c>")
                Else
                    Lines.Add(LineText.Trim)
                End If
                LineText = ""
            End If

            'Just do the regular formatting if it is not a line break...
            If TempList(i) <> "<VBCRLF>" Then
                If Not SkipHypers Then
                    TempList(i) = AddHyperLink(TempList(i))
                End If
                ' An empty token from a double space becomes an extra space, which keeps the
                ' spacing.
                If TempList(i) = "" Then
                    LineText &= " "
                End If
                LineText &= TempList(i)
            End If
            ' After a flush LineText is empty, so no separator is added and the new line does not
            ' start with a space.
            If LineText <> "" Then
                LineText &= " "
            End If
        Next
        MeasureGraphics.Dispose()
        If LineText <> "" Then
            'Need to split here...
            If LineText.Trim.IndexOf("<C>") = -1 And LineText.Trim.EndsWith("<c>") Then
                Lines.Add("<C><I>" & System.Drawing.Color.FromArgb(3, 33, 138).ToArgb & "<i>" & LineText.Trim)
            Else
                Lines.Add(LineText.Trim)
            End If
        End If

        LineText = " "

        ' Joins every line into one <N>…<n> string, with blank lines as a single space, so
        ' returnVertical measures the height of the whole text at once.
        For i As Integer = 0 To Lines.Count - 1
            If Lines.Item(i).trim = "" Then
                LineText &= "<N> <n>"
            Else
                LineText &= "<N>" & Lines.Item(i) & "<n>"
            End If
        Next
        HeightString = CInt(P.returnVertical(LineText, P.Font))

        Dim Extra As Integer = CInt(Me.Height - Me.ClientSize.Height)

        ' Text plus option panel above 500 pixels caps the window at 481 by 500. Otherwise its
        ' height is the text height plus the border and title height held in Extra.
        If CInt(HeightString) + Me.ExplainOptionPanel.Height > 500 Then
            Me.Width = 481
            Me.Height = 500

        Else
            Me.Width = 464
            Me.Height = CInt(HeightString) + Extra
        End If

        Refresh()
        ' The paper is as tall as the full text, so every line is drawn even when the window is
        ' capped.
        Me.PaperBitmap = New System.Drawing.Bitmap(Me.ExplainArea.Width, CInt(HeightString))

        Me.ExplainArea.Height = CInt(HeightString) - Me.ExplainOptionPanel.Height

        ' Blank prints before and after the lines leave an empty row above and below the text.
        P.fPrint(" ", Me.ExplainArea, PaperBitmap, True)
        For i As Integer = 0 To Lines.Count - 1
            ' An empty line is replaced by a space so that it still takes up a row.
            If Lines.Item(i) = "" Then
                Lines.Item(i) = " "
            End If
            P.fPrint(CStr(Lines.Item(i)), Me.ExplainArea, PaperBitmap, True)
        Next

        P.fPrint(" ", Me.ExplainArea, PaperBitmap, True)
        ' Centres the window vertically against MainForm's height, not against its screen
        ' position.
        Me.Top = CInt(MainForm.Height / 2 - Me.Height / 2)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub ButtonMoreDetail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonMoreDetail.Click
        AssistantText(Me.LocalWizExtraSteps, "Galmevex Assistant... More Detail", True, 0, False)
    End Sub

    Private Sub frmExplain_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        MainForm.Focus()
    End Sub

    Private Sub ButtonHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonHelp.Click
        Me.Cursor = Cursors.WaitCursor
        ' The form closes before the help is launched.
        Me.Close()
        LaunchHelp(Me.LocalWizHelp)
        Me.Cursor = Cursors.Default
    End Sub

End Class
