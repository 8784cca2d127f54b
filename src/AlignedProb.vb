''' <summary>
''' Two numbers lined up on the decimal point for long addition or subtraction. Digits in top,
''' bot and carry are stored least significant first.
''' </summary>
Public Class AlignedProb
    Public add1 As String = ""
    Public add2 As String = ""
    Public add1dec As Integer
    Public add1whole As Integer
    Public add2dec As Integer
    Public add2whole As Integer
    Public maxDec As Integer
    Public decimalInt As Integer
    Public top As New ArrayList
    Public bot As New ArrayList
    Public carry As New ArrayList
End Class
