''' <summary>
''' The chapters and their subjects, in teaching order, for the product in prodInfo.
''' </summary>
Public Class Curriculum
    Public prodInfo As basEffects.ProductName
    ' Set by ChapterMenu for the practice test chooser, which hides subject 704.
    Public practiceTest As Boolean

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The chapter names. An empty list makes ChapterMenu use its own chapter table.
    ''' </summary>
    Public Function getChapterList() As ArrayList
        Dim list As New ArrayList
        Dim lessons As New ChapterMenu(prodInfo, False)
        ' Chapter numbers run from 1, so the chapter at index i of the list is number i + 1.
        For i As Integer = 1 To lessons.chapters.Count
            For Each key As String In lessons.chapters.Keys
                If lessons.chapters(key) = i Then
                    list.Add(key)
                    Exit For
                End If
            Next
        Next
        Return list
    End Function

    ''' <summary>
    ''' The Subject objects of the chapter at the 0-based index chapterIndex of getChapterList.
    ''' </summary>
    Public Function getSubjectList(ByVal chapterIndex As Integer) As ArrayList
        Dim list As New ArrayList
        Dim ids As New ArrayList
        Dim lessons As New ChapterMenu(prodInfo, False)
        For Each id As Integer In lessons.subjects.Keys
            If lessons.subjects(id) = chapterIndex + 1 And Not (id = 704 And practiceTest) Then
                ids.Add(id)
            End If
        Next
        ids.Sort()
        For Each id As Integer In ids
            list.Add(New Subject(CStr(id), False, prodInfo))
        Next
        Return list
    End Function
End Class
