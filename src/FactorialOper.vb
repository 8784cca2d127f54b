''' <summary>
''' Evaluates a factorial n!.
''' </summary>
Public Class FactorialOper
    Private _problemText As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problemText = problemText
        probInfo = pInfo
    End Sub

    ''' <summary>
    ''' The last step is the value of n!.
    ''' </summary>
    Public Function simplify() As StepHolder
        Dim tempHolder As New StepHolder(Nothing)
        Dim n As Integer
        Dim product As String = ""
        Dim value As Long = 1
        n = _problemText.Replace("!", "")
        ' 0! and 1! are 1, so there is nothing to multiply out.
        If n <= 1 Then
            tempHolder.add("1", "By definition #" & n & "!=1#.", 2, "", "", False, False, False)
            Return tempHolder
        End If
        For i As Integer = n To 1 Step -1
            product &= "(" & i & ")"
            value *= i
        Next
        tempHolder.add(product, "Write #" & n & "!# as the product of the whole numbers from #" & n & "# down to #1#.", 2, "", "", False, False, False)
        tempHolder.add(value, "Multiply.", 2, "", "", False, False, False)
        Return tempHolder
    End Function
End Class
