' Mutable data holder for two side strings plus a congruent Boolean flag.
Option Explicit On

Public Class SidePairCong
    Public side1 As String
    Public side2 As String
    Public congruent As Boolean
End Class
