Imports System.Drawing
Imports System.Linq
Imports System.Reflection
Imports System.IO
Imports algebra2Solved06
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6.Support

''' <summary>
''' The Quick Insert palette on a problem page: its buttons hand their notation through DoInsert
''' to the page's QIClick, which inserts it at the caret of the main window's input box.
''' </summary>
Public Class QuickInsertTests

    Private Shared Function Find(ByVal parent As Control, ByVal name As String) As Control
        Return parent.Controls.Find(name, True)(0)
    End Function

    Private Shared Sub Click(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Starts the program as StartTests does, choosing a Problem page; every other dialog is
    ''' closed (answering No) and its text collected in messages.
    ''' </summary>
    Private Shared Sub RunOnProblemPage(ByVal body As Action(Of Form, frmPaper, Func(Of String)))
        Dim main As Form = CType(StartTests.CreateMainForm(), Form)
        Dim messages As String = ""
        Dim answer As New Timer With {.Interval = 100}
        AddHandler answer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms
                    If TypeOf f Is frmSelect Then
                        Find(f, "TextBox1").Text = "Algebra"
                        Click(Find(f, "ProblemButton"))
                        Exit For
                    ElseIf TypeOf f Is frmDialog Then
                        messages &= Find(f, "DisplayString").Text & " "
                        f.Close()
                        Exit For
                    End If
                Next
            End Sub
        answer.Start()
        Try
            main.Show()
            If main.MdiChildren.Length = 0 Then main.Menu.MenuItems(0).MenuItems(0).MenuItems(0).PerformClick()
            Dim paper As frmPaper = CType(main.MdiChildren.Single(), frmPaper)
            messages = ""
            body(main, paper, Function() messages)
        Finally
            answer.Stop()
            answer.Dispose()
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PaletteButtonsInsertTheirNotationAtTheCaretAndThePageDrawsIt()
        RunOnProblemPage(
            Sub(main, paper, messages)
                Dim qi As frmInsert = paper.Controls.OfType(Of frmInsert).Single()
                Dim input As TextBox = CType(Find(main, "TextBox4"), TextBox)

                ' Each insert goes in at the caret that the one before left.
                Click(Find(qi, "Fraction"))
                Assert.Equal("()/()", input.Text)
                Assert.Equal(1, input.SelectionStart)
                Click(Find(qi, "NthRoot"))
                Click(Find(qi, "Pi"))
                Assert.Equal("(~3:(pi))/()", input.Text)
                Assert.Equal(7, input.SelectionStart)
                input.SelectionStart = input.Text.Length - 1
                Click(Find(qi, "BaseNLog"))
                Click(Find(qi, "AbsoluteValue"))
                Assert.Equal("(~3:(pi))/(log^2(||))", input.Text)
                Assert.Equal("", messages())

                ' The page's input is the tagged form: a fraction, a cube root and a base-2 log.
                Dim tagged As String = paper.FixInput(paper.BuildStr)
                Assert.Contains("<F>", tagged)
                Assert.Contains("<R><I>3<i>", tagged)
                Assert.Contains("log<S>2<s>", tagged)
                Dim page As Bitmap = CType(paper.newPic(0).BackgroundImage, Bitmap)
                Dim inked As Integer = 0
                For x As Integer = 60 To 300
                    For y As Integer = 60 To 140
                        If page.GetPixel(x, y).GetBrightness < 0.5 Then inked += 1
                    Next
                Next
                Assert.True(inked > 50, "nothing drawn where the input is written")

                ' A matrix takes its size from the boxes on its button.
                CType(Find(qi, "RowValue"), TextBox).Text = "2"
                input.SelectionStart = input.Text.Length
                Click(Find(qi, "Matrix"))
                Assert.EndsWith("M[,,_,,]", input.Text)
                Assert.Contains("<M>", paper.FixInput(paper.BuildStr))
            End Sub)
    End Sub

    <Fact>
    Public Sub ThePageChecksWhatTheButtonsHandIt()
        RunOnProblemPage(
            Sub(main, paper, messages)
                Dim qi As frmInsert = paper.Controls.OfType(Of frmInsert).Single()
                Dim input As TextBox = CType(Find(main, "TextBox4"), TextBox)

                ' A subscript is named as such, so the page refuses it where no variable precedes.
                Click(Find(qi, "Subscript"))
                Assert.Equal("", input.Text)
                Assert.Contains("A subscript can only be added after a variable.", messages())
                input.Text = "x"
                input.Focus()
                input.SelectionStart = 1
                Click(Find(qi, "Subscript"))
                Assert.Equal("x[2]", input.Text)

                ' A table asks to erase the problem first; answering No inserts nothing.
                Click(Find(qi, "Table"))
                Assert.Contains("Inserting this object will erase the current problem.", messages())
                Assert.Equal("x[2]", input.Text)

                ' A row count that only starts with a digit is no whole number.
                CType(Find(qi, "TableRowValue"), TextBox).Text = "3a"
                Click(Find(qi, "Table"))
                CType(Find(qi, "RowValue"), TextBox).Text = "2a"
                Click(Find(qi, "Matrix"))
                Assert.EndsWith("Please enter a whole number. Please enter a whole number. ", messages())
                Assert.Equal("x[2]", input.Text)

                ' Auto-hide parks the palette at the bottom of the page and a second click brings it back.
                Click(Find(qi, "AutoHideButton"))
                Assert.Equal(0, qi.Left)
                Assert.Equal(paper.ClientSize.Height - 22, qi.Top)
                Click(Find(qi, "AutoHideButton"))
                Assert.Equal(180, qi.Top)
            End Sub)
    End Sub

End Class
