Partial Public Class frmDialog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once from Timer1, after the dialog is shown.
    ''' </summary>
    Private Sub CreatePT()
        Throw New NotImplementedException()
    End Sub

End Class
