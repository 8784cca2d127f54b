''' <summary>
''' Parses a tagged scientific-notation string. Plus signs and the tag markers are removed first,
''' then the text before the first comma becomes val and the text after it becomes exp.
''' </summary>
Public Class ScientificStr
    Private _val As ValueStr = New ValueStr("")
    Private _str As String
    Private _exp As ExprStr = New ExprStr("")
    Public Sub New(ByVal ins As String)
        _str = ins
        ' Only the first two comma-separated pieces are used.
        Dim temp = _str.Replace("+", "").Replace("<V>sci,", "").Replace("<v>", "")
        _val = New ValueStr(temp.Split(","c)(0))
        _exp = New ExprStr(temp.Split(","c)(1))
    End Sub
    Public ReadOnly Property val() As ValueStr
        Get
            Return _val
        End Get
    End Property
    Public ReadOnly Property exp() As ExprStr
        Get
            Return _exp
        End Get
    End Property
End Class
