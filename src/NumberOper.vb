''' <summary>
''' Operations on one number: rounding and prime factorization.
''' </summary>
Public Class NumberOper
    Private _number As String

    Public Sub New(ByVal number As String)
        _number = number
    End Sub

    ''' <summary>
    ''' Rounds the number to the place value digit (e.g. "100" or "0.1").
    ''' </summary>
    Public Function round(ByVal digit As String) As StepHolder
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' The last step is the product of the prime factors, e.g. 2*2*3.
    ''' </summary>
    Public Function primeFactorization() As StepHolder
        Throw New NotImplementedException()
    End Function
End Class
