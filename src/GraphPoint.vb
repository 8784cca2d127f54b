''' <summary>
''' One point of a graph, in graph coordinates. GraphEvaluate collects these in its points and
''' intersection-point lists.
''' </summary>
Public Class GraphPoint
    Public x As Double
    Public y As Double

    Public Sub New(ByVal x As Double, ByVal y As Double)
        Me.x = x
        Me.y = y
    End Sub
End Class
