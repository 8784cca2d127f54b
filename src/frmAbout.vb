''' <summary>
''' Help > About. The caller appends the product name to Text before ShowDialog.
''' </summary>
Partial Public Class frmAbout
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The name, version and copyright as the splash screen shows them (gVersionNumber is set
        ' there).
        LabelName.Text = ProductInfo.exeName
        LabelVersion.Text = "Version " & gVersionNumber
        LabelCopyright.Text = "Copyright © 2010 Galmevex, Inc.  All rights reserved."
    End Sub

End Class
