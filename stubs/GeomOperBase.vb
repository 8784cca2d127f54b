' Stand-in: the geometry edition's proof engine (base of the shape provers); not part of Algebra 2.
''' <summary>
''' Base of the geometry shape classes and provers. The geometry edition's proof-chain search is
''' not part of this edition, so the members that would walk the proof steps throw.
''' </summary>
Public Class GeomOperBase
    Public probInfo As ProblemInfo

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The step id (of stepIds) whose proof needs the fewest distinct steps.
    ''' </summary>
    Public Function identifyShortestUses(ByVal stepIds As ArrayList, ByVal topLevel As DrawingStr) As String
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Function

    ''' <summary>
    ''' The length of the shortest proof chain of one step id or of a list of step ids.
    ''' </summary>
    Public Function identifyShortestUsesReturnNumberofSteps(ByVal stepIds As Object, ByVal topLevel As DrawingStr) As Integer
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Function

    ''' <summary>
    ''' The ids of the step and of every step it transitively uses.
    ''' </summary>
    Public Function buildStepsStart(ByVal stepId As Integer, ByVal maxDepth As Integer, ByVal depth As Integer, ByVal topLevel As DrawingStr) As ArrayList
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Function
End Class
