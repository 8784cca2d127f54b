' Mutable data holder pairing a name string with a stepId string.
Option Explicit On

Public Class SegStepPair
    Public name As String
    Public stepId As String
End Class
