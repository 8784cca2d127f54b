' Shows an assistant window that the user can drag with the left mouse button. A press and release
' that barely moves the cursor counts as a click and shows the assistant's explanation text. A
' timer fades the form in or out, with the public fadeIn flag choosing the direction. Context menu
' items run the click action, show the explanation or open help.
Option Strict On
Option Explicit On 

Public Class frmAssistant
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' wizX and wizY keep where the form was grabbed, in form coordinates. xMove and yMove keep the
    ''' screen cursor position at press, to tell a click from a drag.
    ''' </summary>
    Private wizX As Integer
    Private wizY As Integer
    Private xMove As Integer
    Private yMove As Integer
    Public fadeIn As Boolean
    Private Sub frmAssistant_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        wizX = e.X
        wizY = e.Y
        xMove = System.Windows.Forms.Cursor.Position.X
        yMove = System.Windows.Forms.Cursor.Position.Y
    End Sub

    Private Sub frmAssistant_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        If (e.Button And System.Windows.Forms.MouseButtons.Left) <> 0 Then
            ' Adding the pointer's current offset and subtracting the grab offset keeps the
            ' pointer on the same spot of the form. For example, grabbed at x 20 and now at x 25,
            ' Left grows by 5.
            Me.Left = (Me.Left + e.X) - wizX
            Me.Top = (Me.Top + e.Y) - wizY
        End If
    End Sub

    Private Sub frmAssistant_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        If (e.Button And System.Windows.Forms.MouseButtons.Left) <> 0 Then
            ' Less than 10 pixels of screen movement on both axes since the press counts as a
            ' click, not a drag.
            If (Math.Abs((xMove - System.Windows.Forms.Cursor.Position.X)) < 10) And (Math.Abs((yMove - System.Windows.Forms.Cursor.Position.Y)) < 10) Then
                WizExplanation()
            End If
        End If
    End Sub

    Private Sub WizExplanation()
        ' Blank text is first replaced by a default message that points to the Getting Started
        ' help page.
        If WizText.Trim = "" Then
            SetWizText("If you would like help, please click on the <C><I>" & Color.FromArgb(3, 33, 138).ToArgb() & "<i>Help<c> button.", "Getting_Started.htm")
        End If
        AssistantText(WizText, "Galmevex Assistant", False, 0, False)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' fadeIn is set from outside this form and picks the fade direction on each tick, with a
        ' step of 0.02.
        If fadeIn = False Then
            frmFadeOut(Timer1, Me, False, 0.02!)
        Else
            frmFadeIn(Timer1, Me, 0.02!)
        End If
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        WizClick()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        WizExplanation()
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        ' Falls back to the Getting Started page when no help page is set.
        If WizHelp <> "" Then
            LaunchHelp(WizHelp)
        Else
            LaunchHelp("Getting_Started.htm")
        End If
    End Sub
End Class
