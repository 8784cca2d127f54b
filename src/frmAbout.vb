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

End Class
