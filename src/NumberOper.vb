''' <summary>
''' Operations on one number: rounding and prime factorization.
''' </summary>
Public Class NumberOper
    Private _number As String

    Public Sub New(ByVal number As String)
        _number = number
    End Sub

    ''' <summary>
    ''' Rounds the number to the place value digit: a name from Problem.roundChoices (e.g.
    ''' "Hundred" or "Tenth") or, from SimplePolyOper.estimate, a power of 10 (e.g. "100" or "0.1").
    ''' Halves round away from zero. The last step is the rounded number.
    ''' </summary>
    Public Function round(ByVal digit As String) As StepHolder
        Dim tempHolder As New StepHolder(Nothing)
        Dim place As Decimal
        Dim rounded As String
        Select Case digit.ToLower
            Case "thousand" : place = 1000
            Case "hundred" : place = 100
            Case "ten" : place = 10
            Case "whole number" : place = 1
            Case "tenth" : place = 0.1D
            Case "hundreth" : place = 0.01D
            Case "thousandth" : place = 0.001D
            Case Else : place = CDec(digit)
        End Select
        rounded = Math.Round(CDec(_number) / place, MidpointRounding.AwayFromZero) * place
        ' A term of a sum keeps its front plus, so estimate can join the rounded terms.
        If _number.StartsWith("+") Then rounded = "+" & rounded
        tempHolder.add(rounded, "Round #" & _number & "# to the nearest " & digit.ToLower & ".", 2, "", "", False, False, False)
        Return tempHolder
    End Function

    ''' <summary>
    ''' The last step is the product of the prime factors, e.g. 2*2*3.
    ''' </summary>
    Public Function primeFactorization() As StepHolder
        Dim tempHolder As New StepHolder(Nothing)
        Dim n As Long
        Dim factors As String = ""
        Dim p As Long = 2
        ' Only a whole number above 1 has prime factors; anything else gives no step.
        If Not IsNumeric(_number) OrElse CDec(_number) <> Math.Floor(CDec(_number)) OrElse CDec(_number) < 2 Then Return tempHolder
        n = CDec(_number)
        Do While p * p <= n
            If n Mod p = 0 Then
                tempHolder.add(factors & p & "*" & n \ p, "Divide #" & n & "# by its prime factor #" & p & "#.", 2, "", "", False, False, False)
                factors &= p & "*"
                n \= p
            Else
                p += 1
            End If
        Loop
        tempHolder.add(factors & n, "#" & n & "# is prime, so the factorization is done.", 2, "", "", False, False, False)
        Return tempHolder
    End Function
End Class
