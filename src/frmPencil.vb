' Shows a pencil image that switches between a writing and an erasing picture, and fades the form
' in or out on a timer.
Option Strict Off
Option Explicit On
Partial Public Class frmPencil
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'Windows Form Designer required for this call.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        lastKeyErase = True
        SetPencilImageWrite()

    End Sub

    Public fadeIn As Boolean
    Private lastKeyErase As Boolean
    Public Sub SetPencilImageWrite()
        ' Skips the image swap when the writing image is already showing.
        If lastKeyErase = False Then Exit Sub

        lastKeyErase = False
        Me.BackgroundImage = Nothing
        Me.Refresh()
        Me.BackgroundImage = pencilDraw.Image

    End Sub

    Public Sub SetPencilImageErase()
        If lastKeyErase = True Then Exit Sub

        lastKeyErase = True
        Me.BackgroundImage = Nothing
        Me.Refresh()
        Me.BackgroundImage = pencilErase.Image
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' fadeIn picks the direction, with each tick stepping by 0.02.
        If fadeIn = False Then
            frmFadeOut(Timer1, Me, False, 0.02F)
        Else
            frmFadeIn(Timer1, Me, 0.02F)
        End If
    End Sub

End Class
