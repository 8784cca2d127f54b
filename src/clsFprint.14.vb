Partial Public Class clsFprint

    ''' <summary>
    ''' Adds one line of input-checking explanation.
    ''' </summary>
    Public Sub AddExplanation(ByVal getText As String)
        Throw New NotImplementedException()
    End Sub

    ''' <summary>
    ''' Rewrites the parentheses or brackets that sit between openStr and closeStr in getString.
    ''' </summary>
    Public Function FixParenBrack(ByVal getString As String, ByVal openStr As String, ByVal closeStr As String) As String
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Spaces out a step's text before it is word-wrapped and printed.
    ''' </summary>
    Public Function ProblemSpacer(ByVal getString As String) As String
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Replaces the spaces inside tags so that a tagged drawing string stays in one piece.
    ''' </summary>
    Public Function InTagSpaceReplace(ByVal getString As String) As String
        Throw New NotImplementedException()
    End Function

End Class
