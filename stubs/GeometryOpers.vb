' Stand-in: the geometry edition's shape provers (parallelogram, rhombus, square, trapezoid, arc and
' polygon proofs); not part of Algebra 2.

''' <summary>
''' Proves the parallelogram facts of one parallelogram of a drawing. RectangleOper builds on it.
''' </summary>
Public Class ParallelogramOper
    Inherits QuadrilateralOper
    Private cParaTxt As ParallelogramStr

    Public Sub New(ByRef topLevel As DrawingStr, ByVal pInfo As ProblemInfo)
        MyBase.New(topLevel, pInfo)
    End Sub

    Public Sub New(ByRef para As ParallelogramStr, ByRef topLevel As DrawingStr, ByVal pInfo As ProblemInfo)
        MyBase.New(topLevel, pInfo)
        cParaTxt = para
    End Sub

    Public Overloads Sub prove()
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Sub
End Class

''' <summary>
''' Proves the rhombus facts of one rhombus of a drawing. SquareOper builds on it.
''' </summary>
Public Class RhombusOper
    Inherits ParallelogramOper
    Private cRhTxt As RhombusStr

    Public Sub New(ByRef topLevel As DrawingStr, ByVal pInfo As ProblemInfo)
        MyBase.New(topLevel, pInfo)
    End Sub

    Public Sub New(ByRef rhombus As RhombusStr, ByRef topLevel As DrawingStr, ByVal pInfo As ProblemInfo)
        MyBase.New(topLevel, pInfo)
        cRhTxt = rhombus
    End Sub

    Public Overloads Sub prove()
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Sub
End Class

''' <summary>
''' The part of SquareOper (src/QuadrilateralOper.vb) that the geometry edition holds.
''' </summary>
Partial Public Class SquareOper
    Public Sub New(ByRef sq As SquareStr, ByRef topLevel As DrawingStr, ByVal pInfo As ProblemInfo)
        MyBase.New(topLevel, pInfo)
        cSqTxt = sq
    End Sub

    Public Sub proveIsSquare()
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Sub
End Class

''' <summary>
''' Proves the trapezoid facts of one trapezoid of a drawing.
''' </summary>
Public Class TrapezoidOper
    Private cTrapTxt As TrapezoidStr
    Private topDraw As DrawingStr
    Private probInfo As ProblemInfo

    Public Sub New(ByRef trap As TrapezoidStr, ByRef topLevel As DrawingStr, ByVal pInfo As ProblemInfo)
        cTrapTxt = trap
        topDraw = topLevel
        probInfo = pInfo
    End Sub

    Public Sub prove()
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Sub
End Class

''' <summary>
''' Proves the arc facts of one arc of a drawing.
''' </summary>
Public Class ArcOper
    Private cArcTxt As ArcStr
    Private topDraw As DrawingStr
    Private probInfo As ProblemInfo

    Public Sub New(ByVal arc As ArcStr, ByVal topLevel As DrawingStr, ByVal pInfo As ProblemInfo)
        cArcTxt = arc
        topDraw = topLevel
        probInfo = pInfo
    End Sub

    Public Sub prove()
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Sub
End Class

''' <summary>
''' Proves the angle-sum facts of one hexagon of a drawing.
''' </summary>
Public Class HexagonOper
    Private cHexTxt As HexagonStr
    Private topDraw As DrawingStr

    Public Sub New(ByVal hexagon As HexagonStr, ByVal topLevel As DrawingStr)
        cHexTxt = hexagon
        topDraw = topLevel
    End Sub

    Public Sub prove()
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Sub
End Class

''' <summary>
''' Proves the angle-sum facts of one heptagon of a drawing.
''' </summary>
Public Class HeptagonOper
    Private cHepTxt As HeptagonStr
    Private topDraw As DrawingStr
    Private probInfo As ProblemInfo

    Public Sub New(ByVal heptagon As HeptagonStr, ByVal topLevel As DrawingStr, ByVal pInfo As ProblemInfo)
        cHepTxt = heptagon
        topDraw = topLevel
        probInfo = pInfo
    End Sub

    Public Sub prove()
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Sub
End Class

''' <summary>
''' Proves the angle-sum facts of one octagon of a drawing.
''' </summary>
Public Class OctagonOper
    Private cOctTxt As OctagonStr
    Private topDraw As DrawingStr
    Private probInfo As ProblemInfo

    Public Sub New(ByVal octagon As OctagonStr, ByVal topLevel As DrawingStr, ByVal pInfo As ProblemInfo)
        cOctTxt = octagon
        topDraw = topLevel
        probInfo = pInfo
    End Sub

    Public Sub prove()
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Sub
End Class
