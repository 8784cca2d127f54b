''' <summary>
''' The "new notebook" dialog shown by frmMainSolved.LoadNewNotebook.
''' </summary>
Partial Public Class frmSelect
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set by the caller when windows are open (they are closed if a choice is made).
    ''' </summary>
    Public CallerHasChildren As Boolean = False
    ''' <summary>
    ''' 0 = cancelled, 1 = problem, 2 = graph, 3 = test, 4 = document.
    ''' </summary>
    Public WhichButtonClicked As Integer = 0

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmSelect_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only a notebook with open pages has anything to lose.
        Label3.Visible = CallerHasChildren
    End Sub

    Private Sub ChooseButton(ByVal getChoice As Integer)
        WhichButtonClicked = getChoice
        Me.Close()
    End Sub

    Private Sub ProblemButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProblemButton.Click
        ChooseButton(1)
    End Sub

    Private Sub GraphButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GraphButton.Click
        ChooseButton(2)
    End Sub

    Private Sub TestButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TestButton.Click
        ChooseButton(3)
    End Sub

    Private Sub DocumentButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DocumentButton.Click
        ChooseButton(4)
    End Sub

    Private Sub CancelButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelButton1.Click
        ChooseButton(0)
    End Sub

End Class
