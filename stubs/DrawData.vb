' Stand-in: the geometry edition's drawing description (what the user drew); not part of Algebra 2.
''' <summary>
''' The lists of a geometry drawing, filled by basEffects.BuildDrawData: one text entry per point,
''' segment, angle, shape, given and statement to prove.
''' </summary>
Public Class DrawData
    Public Points As New ArrayList
    Public PointsAvailable As New ArrayList
    Public SegmentWithinSegment As New ArrayList
    Public Segments As New ArrayList
    Public Arcs As New ArrayList
    Public Circles As New ArrayList
    Public PointsOnCircle As New ArrayList
    Public Angles As New ArrayList
    Public Triangles As New ArrayList
    Public Quadrilaterals As New ArrayList
    Public Pentagons As New ArrayList
    Public Hexagons As New ArrayList
    Public Heptagons As New ArrayList
    Public Octagons As New ArrayList
    Public Given As New ArrayList
    Public Prove As New ArrayList

    Public Sub New()
    End Sub
End Class
