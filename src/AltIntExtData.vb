''' <summary>
''' Holds a proof step id and an angle id, plus a temporary flag.
''' </summary>
Public Class AltIntExtData
    Public stepId As Integer
    Public angId As Integer
    Public temporary As Boolean
End Class
