Partial Public Class SubjectData
    ''' <summary>
    ''' Fills the fields of the subject with the given id. False when id is not a subject.
    ''' </summary>
    Private Function getSubjectData(ByVal id As String) As Boolean
        Throw New NotImplementedException()
    End Function
End Class
