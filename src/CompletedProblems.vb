''' <summary>
''' Cache of finished factor and simplify results for the whole run of the program (the global
''' gCompleted), keyed by the problem text. The stored StepHolder itself is handed back, so its
''' flags come with it.
''' </summary>
Public Class CompletedProblems
    Private _factorSteps As New Hashtable
    Private _simplifySteps As New Hashtable

    Public Sub New()
    End Sub

    Public Function didFactor(ByVal p As String) As Boolean
        Return _factorSteps.ContainsKey(p)
    End Function

    Public Function getFactorSteps(ByVal p As String) As StepHolder
        Return CType(_factorSteps(p), StepHolder)
    End Function

    Public Function didSimplify(ByVal p As String) As Boolean
        Return _simplifySteps.ContainsKey(p)
    End Function

    Public Function getSimplifySteps(ByVal p As String) As StepHolder
        Return CType(_simplifySteps(p), StepHolder)
    End Function

    Public Sub addSimplifySteps(ByVal p As String, ByVal steps As StepHolder)
        _simplifySteps(p) = steps
    End Sub
End Class
