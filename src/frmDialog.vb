' A reusable input dialog whose callers set its public flags before showing it. Button1, the Enter
' key and, in geometry-label mode, committing a dropdown choice all go through ClickedButton1,
' which sets Button1Clicked and closes with OK. Load reads DoPTOnLoad and IsGeometryLabel, so
' those flags must be set beforehand.
Option Strict Off
Option Explicit On
Partial Public Class frmDialog
	Inherits System.Windows.Forms.Form
	
	Public Button1Clicked As Boolean = False
	
	Public MustBeNumber As Boolean = False
	Public ClickedCancel As Boolean = False
	Public IsGeometryLabel As Boolean = False
	Public XLoc As Integer = 0
	Public YLoc As Integer = 0
	
	Dim exampleThread() As Threading.Thread 'array of threads `
	Dim NewExample() As Example
	
	Dim probThread() As Threading.Thread 'array of threads `
    Public DoPTOnLoad As Boolean = False
    Public NewProb() As Problem 'array of Classes ~ arrays
    Public ProbTopic() As String 'returns the topic name for each problem
    Public ExampleProb() As String
    Public TestTopic, TestDifficulty, TestNumber As ArrayList
	
	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub
	
	Private Sub frmDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The progress bar starts empty and CreatePT runs from the first timer tick, after Load
        ' returns, rather than inside Load itself.
        If DoPTOnLoad Then
            Progress.Width = 0
            Timer1.Enabled = True
        End If
		
		' Label mode turns the form into a borderless 42-pixel-wide dropdown placed at XLoc, YLoc,
		' kept hidden while it is resized.
		If IsGeometryLabel Then
			
			Me.Visible = False
			Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
			
			DropDownList.Width = 42
			Me.Width = DropDownList.Width
			Me.Height = DropDownList.Height
			
			Me.Left = XLoc
			Me.Top = YLoc
			
			DropDownList.Left = 0
			DropDownList.Top = 0
			
			Me.Visible = True
		End If
	End Sub
	
	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		ClickedButton1()
	End Sub
	''' <summary>
	''' When MustBeNumber is set and the text is not numeric, it shows a warning and leaves the
	''' dialog open with Button1Clicked unchanged.
	''' </summary>
	Private Sub ClickedButton1()
		If MustBeNumber Then
			If Not IsNumeric(TextBox1.Text) Then
                basEffects.FMsgBox("Please enter a number.", MsgBoxStyle.OkOnly, "Input Warning", 1, False)
				Exit Sub
			End If
		End If
		
		Button1Clicked = True
        ' Assigning DialogResult closes a form shown with ShowDialog.
        DialogResult = DialogResult.OK
	End Sub
	Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        DialogResult = DialogResult.Cancel
	End Sub
	
	Private Sub TextBox1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyUp
		If e.KeyCode = Keys.Enter Then
			ClickedButton1()
		End If
	End Sub
	
	Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
		' The timer is disabled first so CreatePT runs only once.
		Timer1.Enabled = False
		CreatePT()
	End Sub
	
	Private Sub DropDownList_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles DropDownList.SelectionChangeCommitted
		If IsGeometryLabel Then
			ClickedButton1()
		End If
	End Sub
	
	Private Sub DropDownList_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DropDownList.MouseEnter
		If IsGeometryLabel Then
			' In label mode, hovering opens the list, and committing a selection accepts it at
			' once.
			DropDownList.DroppedDown = True 'show the dropdown
		End If
	End Sub
	Private Sub CancelCalc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelCalc.Click
		' This only records the request and updates the label; the form stays open.
		ClickedCancel = True
		CancelCalc.Visible = False
		LoadingLabel.Text = " Canceling..."
		
	End Sub
End Class
