''' <summary>
''' Regular-expression helper for the word-problem translator.
''' </summary>
Public Class MyRegEx
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The first capture group of the first match of pattern in input, or "" when nothing
    ''' matches. Every caller passes True for ignoreCase.
    ''' </summary>
    Public Function getValue(ByVal input As String, ByVal pattern As String, ByVal ignoreCase As Boolean) As String
        Throw New NotImplementedException()
    End Function
End Class
