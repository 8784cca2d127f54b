' Stand-in: the geometry edition's drawing model (the shapes of one drawing); not part of Algebra 2.
''' <summary>
''' All shapes of one geometry drawing, built from a DrawData, with the proof store gD they share.
''' The geometry engine that builds the shapes from the drawing and looks them up by id is not
''' part of this edition, so the look-ups throw.
''' </summary>
Public Class DrawingStr
    Public gD As New DrawingData
    Public angles As New ArrayList
    Public segments As New ArrayList
    Public triangles As New ArrayList
    Public arcs As New ArrayList
    Public circles As New ArrayList
    Public quadrilaterals As New ArrayList
    Public parallelograms As New ArrayList
    Public rectangles As New ArrayList
    Public squares As New ArrayList
    Public rhombuses As New ArrayList
    Public trapezoids As New ArrayList
    Public pentagons As New ArrayList
    Public hexagons As New ArrayList
    Public heptagons As New ArrayList
    Public octagons As New ArrayList
    ''' <summary>
    ''' The angles keyed by their id as a String.
    ''' </summary>
    Public anglesArray As New Hashtable

    Private _drawing As DrawData
    Private _probInfo As ProblemInfo

    Public Sub New(ByVal ins As DrawData, ByVal pInfo As ProblemInfo)
        _drawing = ins
        _probInfo = pInfo
    End Sub

    ''' <summary>
    ''' The segment with the given id (Integer or String).
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal id As Object) As SegmentStr
        Get
            Throw New NotSupportedException("Geometry engine is not part of this edition")
        End Get
    End Property

    Public Function angle(ByVal id As Object) As AngleStr
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Function

    Public Function segment(ByVal id As Object) As SegmentStr
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Function

    Public Function triangle(ByVal id As Object) As TriStr
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Function

    Public Function arc(ByVal id As Object) As ArcStr
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Function

    Public Function circle(ByVal id As Object) As CircleStr
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Function

    Public Function quadrilateral(ByVal id As Object) As QuadrilateralStr
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Function

    Public Function parallelogram(ByVal id As Object) As ParallelogramStr
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Function

    Public Function rectangle(ByVal id As Object) As RectangleStr
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Function

    Public Function square(ByVal id As Object) As SquareStr
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Function

    Public Function rhombus(ByVal id As Object) As RhombusStr
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Function
End Class
