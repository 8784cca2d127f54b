''' <summary>
''' Holds a point "(x,y)". An empty text stands for "no point".
''' </summary>
Public Class PointStr : Inherits AlgStr

    ''' <summary>
    ''' The first coordinate.
    ''' </summary>
    Public ReadOnly Property x() As ExprStr
        Get
            Return New ExprStr(coordinate(0))
        End Get
    End Property

    ''' <summary>
    ''' The second coordinate.
    ''' </summary>
    Public ReadOnly Property y() As ExprStr
        Get
            Return New ExprStr(coordinate(1))
        End Get
    End Property

    ''' <summary>
    ''' The which-th coordinate: the text inside the brackets, split at the commas that stand
    ''' outside inner brackets; "" when there is none.
    ''' </summary>
    Private Function coordinate(ByVal which As Integer) As String
        Dim txt As String = initStr.replaceFrontPlus
        If txt.Length >= 2 AndAlso New MathChar(txt.Chars(0)).isOpenParen AndAlso New MathChar(txt.Chars(txt.Length - 1)).isCloseParen Then
            txt = txt.Substring(1, txt.Length - 2)
        End If
        Dim depth, start, count As Integer
        For i As Integer = 0 To txt.Length
            If i = txt.Length OrElse (txt.Chars(i) = ","c And depth = 0) Then
                If count = which Then Return txt.Substring(start, i - start)
                count += 1
                start = i + 1
            ElseIf New MathChar(txt.Chars(i)).isOpenParen Then
                depth += 1
            ElseIf New MathChar(txt.Chars(i)).isCloseParen Then
                depth -= 1
            End If
        Next
        Return ""
    End Function

    Public Sub New(ByVal inTxt As String)
        MyBase.New(inTxt)
    End Sub

End Class
