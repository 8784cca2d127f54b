Public Class frmSplash
    Public fadeIn As Boolean

    Private Sub frmSplash_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            BackgroundImage = Image.FromStream(System.IO.File.OpenRead(Microsoft.VisualBasic.Compatibility.VB6.Support.GetPath() & "\Resources\splash.bmp")) ' a stream, so that the path is mapped under Mono
        Catch ex As Exception
            ' A missing image is not fatal; the splash still runs without a background.
            Call FMsgBox("The splash screen image could not be found.", MsgBoxStyle.OkOnly, "", 2, False)
        End Try
        gVersionNumber = "2010.10.29"
        Label1.Text = "Copyright © 2010 Galmevex, Inc.  All rights reserved."
        fadeIn = True
        Timer2.Start()
        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Stop first so this 2500 ms tick fires only once.
        Timer1.Stop()
        Dim frm As New frmBrowser
        ' Cleared before restarting Timer2 so its ticks fade out instead of in.
        fadeIn = False ' Splash screen is being closed
        Timer2.Start()
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        If Not fadeIn Then ' If splash screen is being closed, fade out
            Call frmFadeOut(Timer2, Me, False, 0.1F)
            ' Close only once fully transparent, so the fade-out finishes first.
            If Me.Opacity <= 0 Then
                Me.Owner = MainForm
                Me.Close()
            End If
        Else ' Else, fade in
            Call frmFadeIn(Timer2, Me, 0.1F)
        End If
    End Sub
End Class
