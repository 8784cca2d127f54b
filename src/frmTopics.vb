''' <summary>
''' The topic chooser of the Example Problem and Create Test dialogs. The caller sets Text and
''' DifficultyLevel.SelectedIndex, shows it modally and then reads SelectedSubject (Nothing when
''' cancelled) and DifficultyLevel.SelectedIndex.
''' </summary>
Partial Public Class frmTopics
    Inherits System.Windows.Forms.Form

    Public SelectedSubject As Subject = Nothing

    ''' <summary>
    ''' The chapters and topics of the running product.
    ''' </summary>
    Private ChapMenu As ChapterMenu

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmTopics_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TitleLabel.Text = Me.Text
        ChapMenu = New ChapterMenu(ProductInfo, False)
        ' The practice test leaves out the topics it cannot test.
        ChapMenu.practiceTest = (Me.Text = "Create Test")
        TopicList.DisplayMember = "title"
        For Each chapter As String In ChapMenu.getChapterList()
            ChapterList.Items.Add(chapter)
        Next
        If ChapterList.Items.Count > 0 Then ChapterList.SelectedIndex = 0
    End Sub

    Private Sub ChapterList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChapterList.SelectedIndexChanged
        TopicList.Items.Clear()
        If ChapterList.SelectedItem Is Nothing Then Exit Sub
        For Each subj As Subject In ChapMenu.getSubjectsForChapter(CStr(ChapterList.SelectedItem))
            TopicList.Items.Add(subj)
        Next
        If TopicList.Items.Count > 0 Then TopicList.SelectedIndex = 0
    End Sub

    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OKButton.Click
        ' Nothing is chosen until a topic is selected.
        If TopicList.SelectedItem Is Nothing Then Exit Sub
        SelectedSubject = CType(TopicList.SelectedItem, Subject)
        Me.Close()
    End Sub

    Private Sub TopicList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopicList.DoubleClick
        OKButton_Click(sender, e)
    End Sub

    Private Sub CancelButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelButton1.Click
        SelectedSubject = Nothing
        Me.Close()
    End Sub

End Class
