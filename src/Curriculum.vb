''' <summary>
''' The chapters and their subjects, in teaching order, for the product in prodInfo.
''' </summary>
Public Class Curriculum
    Public prodInfo As basEffects.ProductName

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The chapter names. An empty list makes ChapterMenu use its own chapter table.
    ''' </summary>
    Public Function getChapterList() As ArrayList
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' The Subject objects of the chapter at the 0-based index chapterIndex of getChapterList.
    ''' </summary>
    Public Function getSubjectList(ByVal chapterIndex As Integer) As ArrayList
        Throw New NotImplementedException()
    End Function
End Class
