''' <summary>
''' The topic chooser of the Example Problem and Create Test dialogs. The caller sets Text and
''' DifficultyLevel.SelectedIndex, shows it modally and then reads SelectedSubject (Nothing when
''' cancelled) and DifficultyLevel.SelectedIndex.
''' </summary>
Partial Public Class frmTopics
    Inherits System.Windows.Forms.Form

    Public SelectedSubject As Subject = Nothing

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

End Class
