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
        Dim options As System.Text.RegularExpressions.RegexOptions = System.Text.RegularExpressions.RegexOptions.None
        If ignoreCase Then options = System.Text.RegularExpressions.RegexOptions.IgnoreCase
        ' A pattern without a capture group gives "", as Groups(1) then does not match.
        Return System.Text.RegularExpressions.Regex.Match(input, pattern, options).Groups(1).Value
    End Function
End Class
