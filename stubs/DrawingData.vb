' Stand-in: the geometry edition's proof store (the proof steps of one drawing); not part of Algebra 2.
''' <summary>
''' The proof steps shared by all shapes of one drawing, and the shape lists the shape classes add
''' to. Step ids are indices into _proofSteps. The geometry engine that records, looks up and
''' removes steps is not part of this edition.
''' </summary>
Public Class DrawingData
    Public _proofSteps As New ArrayList
    Public _angles As New ArrayList
    Public _pgram As New ArrayList
    Public _traps As New ArrayList
    Public _rhombus As New ArrayList
    Public _rect As New ArrayList
    Public _square As New ArrayList
    Public _lastid As Integer

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Records a step; uses is a comma list of earlier step ids. Returns the new step id.
    ''' </summary>
    Public Function addProofStep(ByVal statement As String, ByVal reason As String, ByVal explanation As String, ByVal uses As String) As String
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Function

    Public Function getProofStep(ByVal id As Integer) As ProofStep
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Function

    Public Sub removeLastProofStep()
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Sub

    ''' <summary>
    ''' Each look-up returns the id of the named shape, or "" when there is none.
    ''' </summary>
    Public Function getAngleId(ByVal name As String) As String
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Function

    Public Function getSegmentId(ByVal name As String) As String
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Function

    Public Function getTriangleId(ByVal name As String) As String
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Function

    Public Function getArcId(ByVal name As String) As String
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Function

    Public Function getCircleId(ByVal name As String) As String
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Function

    Public Function getParaId(ByVal name As String) As String
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Function

    Public Function getRectId(ByVal name As String) As String
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Function

    Public Function getSquareId(ByVal name As String) As String
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Function

    Public Function getRhombusId(ByVal name As String) As String
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Function
End Class
