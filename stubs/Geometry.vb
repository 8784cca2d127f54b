' Stand-in: the geometry edition's small proof and drawing helpers; not part of Algebra 2.

''' <summary>
''' One step of a two-column proof: the statement, its reason, a longer explanation and the ids
''' (as Strings) of the earlier steps it uses.
''' </summary>
Public Class ProofStep
    Public statement As String
    Public reason As String
    Public explanation As String
    Public uses As New ArrayList

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The ids of the used steps as a comma list.
    ''' </summary>
    Public Function usesStr() As String
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Function
End Class

''' <summary>
''' One known measure of an angle or segment: the value, the step that proved it, the measure
''' number, the ids of the angles it was added from and the sum it came from.
''' </summary>
Public Class MeasureData
    Public mval As PolyStr
    Public stepId As String
    Public id As String
    Public anglesAddition As String
    Private _angles As String

    Public Sub New(ByVal val As String, ByVal stepId As String, Optional ByVal angles As String = "", Optional ByVal id As String = "", Optional ByVal angleAddition As String = "")
        mval = New PolyStr(val)
        Me.stepId = stepId
        _angles = angles
        Me.id = id
        anglesAddition = angleAddition
    End Sub

    ''' <summary>
    ''' The comma list of the angle ids this measure was added from.
    ''' </summary>
    Public Function getAngleIdList() As String
        Return _angles
    End Function

    Public Function hasAngle(ByVal id As Integer) As Boolean
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Function

    Public Function hasAngleSet(ByVal list As String) As Boolean
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Function
End Class

''' <summary>
''' An equation between measures and the step that produced it.
''' </summary>
Public Class MeasureEquation
    Public equation As String
    Public stepId As String

    Public Sub New(ByVal equation As String, ByVal stepId As String)
        Me.equation = equation
        Me.stepId = stepId
    End Sub
End Class

''' <summary>
''' Marks one pairing of an angle's measure with a congruent angle's measure as handled.
''' </summary>
Public Class CongruentMeasuresDoneData
    Public angId As String
    Public cAngleMesId As String
    Public angMes As String

    Public Sub New(ByVal angId As String, ByVal cAngleMesId As String, ByVal angMes As String)
        Me.angId = angId
        Me.cAngleMesId = cAngleMesId
        Me.angMes = angMes
    End Sub
End Class

''' <summary>
''' Two angle ids that a parallel-lines prover collected, and whether the pair is only temporary.
''' </summary>
Public Class AnglePair
    Public ang1Id As String
    Public ang2Id As String
    Public temp As Boolean

    Public Sub New()
    End Sub
End Class

''' <summary>
''' Reads one given or prove statement of a drawing ("AB@CD", "ABCD is a parallelogram" ...) into
''' its operation and its one or two operands.
''' </summary>
Public Class GivenDataReader
    ''' <summary>
    ''' What the statement says about its operands.
    ''' </summary>
    Public Class GivenOperation
        Public isCongruent As Boolean
        Public isSimilarTo As Boolean
        Public isIsosceles As Boolean
        Public isEquilateral As Boolean
        Public isParallel As Boolean
        Public isPerpendicular As Boolean
        Public isBisector As Boolean
        Public isPerpendicularBisector As Boolean
        Public isRightAngle As Boolean
        Public isaParallelogram As Boolean
        Public isaRectangle As Boolean
        Public isaSquare As Boolean
        Public isaRhombus As Boolean
        Public isComplement As Boolean
        Public isMidpoint As Boolean
        Public isSupplement As Boolean
        Public isMeasure As Boolean
    End Class

    ''' <summary>
    ''' One operand of the statement: its kind, its id in the drawing and its name.
    ''' </summary>
    Public Class GivenOperand
        Public isSegment As Boolean
        Public isAngle As Boolean
        Public isArc As Boolean
        Public isTriangle As Boolean
        Public isCircle As Boolean
        Public id As String
        Public name As String
    End Class

    Public operation As New GivenOperation
    Public type1 As New GivenOperand
    Public type2 As New GivenOperand
    Public measure As String

    Private _statement As String
    Private _topLevel As DrawingStr

    Public Sub New(ByVal statement As String, ByVal topLevel As DrawingStr)
        _statement = statement
        _topLevel = topLevel
    End Sub
End Class

''' <summary>
''' Loads the givens of a drawing into its proof store as "Given" steps.
''' </summary>
Public Class GivenSetup
    Public Sub New()
    End Sub

    Public Sub setupGivens(ByVal ins As DrawData, ByVal topLevel As DrawingStr)
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Sub
End Class

''' <summary>
''' Finds the closed polygons of a drawing.
''' </summary>
Public Class PolygonFinder
    Private _drawing As DrawData

    Public Sub New(ByVal drawing As DrawData)
        _drawing = drawing
    End Sub

    ''' <summary>
    ''' The names of the polygons with the given number of sides.
    ''' </summary>
    Public Function findPolygons(ByVal sides As Integer) As ArrayList
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Function
End Class

''' <summary>
''' Positions of the points on the circles of a drawing.
''' </summary>
Public Class CircularCoordinates
    Private _drawing As DrawData

    Public Sub New(ByVal drawing As DrawData)
        _drawing = drawing
    End Sub

    ''' <summary>
    ''' The angle at which point lies on circle.
    ''' </summary>
    Public Function getAngle(ByVal circle As String, ByVal point As String) As Single
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Function
End Class
