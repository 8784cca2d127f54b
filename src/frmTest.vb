''' <summary>
''' A practice test made by frmPracticeTest.MakeTest: TestVersion 1 is the multiple choice test,
''' 2 the view-only test.
''' </summary>
Partial Public Class frmTest
    Inherits System.Windows.Forms.Form

    Public TestVersion As Integer
    Public TestSubject As String = ""
    Public TestDifficulty As String = ""
    ''' <summary>
    ''' One basEffects.MCTestRecord per topic (heading, questions, answers, alternative answers).
    ''' </summary>
    Public MCTestArrayList As New ArrayList

    ''' <summary>
    ''' Print options, set by frmPrint ("Test").
    ''' </summary>
    Public PrintHeader As String = ""
    Public PrintAnswerSheet As Boolean = False
    Public PrintFooter As Boolean = True
    Public PrintHeaderFirstPageOnly As Boolean = True

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Sub DoPrint()
        Throw New NotImplementedException()
    End Sub

    Public Sub PrintPreview()
        Throw New NotImplementedException()
    End Sub

    Public Sub PageSetup()
        Throw New NotImplementedException()
    End Sub

End Class
