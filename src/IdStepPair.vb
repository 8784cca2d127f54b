' Mutable data holder pairing an id string with a stepId string.
Option Explicit On

Public Class IdStepPair
    Public id As String
    Public stepId As String
End Class
