''' <summary>
''' One subject found for a typed problem: the subject id, the problem text, its variable and the
''' keyword counts used to rank the subject.
''' </summary>
Public Class SearchResults
    Public subjId As String = ""
    Public problems As String = ""
    Public var As String = ""
    Public count As Integer = 0
    Public ratioOfSubjKeywordsFound As Double = 0
End Class
