Partial Public Class frmMainSolved
    Inherits System.Windows.Forms.Form

    ' The missing third part of InitializeComponent (PanelNotebook, TreeView1, GradientPanelXP3,
    ' CloseNotebook, Label1, the splitters, TextBox4, the problem toolbar buttons and DocPanel).
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart3()
        Throw New NotImplementedException()
    End Sub

End Class
