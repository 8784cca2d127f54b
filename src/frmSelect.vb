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

End Class
