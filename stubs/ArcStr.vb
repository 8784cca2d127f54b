' Stand-in: geometry edition's arc class (arcs of a drawing); not part of Algebra 2.
''' <summary>
''' One arc of a geometry drawing. The geometry engine that builds arcs and proves their
''' congruence is not part of this edition.
''' </summary>
Public Class ArcStr

    Private _text As String = ""

    Public Property topLevel() As DrawingStr

    Public ReadOnly Property id() As Integer
        Get
            Throw New NotSupportedException("Geometry engine is not part of this edition")
        End Get
    End Property

    Public ReadOnly Property arcName() As String
        Get
            Throw New NotSupportedException("Geometry engine is not part of this edition")
        End Get
    End Property

    Public ReadOnly Property arcNameNoChar() As String
        Get
            Throw New NotSupportedException("Geometry engine is not part of this edition")
        End Get
    End Property

    ''' <summary>
    ''' The proof-step id of the congruence with other, or a negative number.
    ''' </summary>
    Public Function isCongruent(ByVal other As ArcStr) As Integer
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Function

    Public Function checkCongruent(ByVal conId As String) As Boolean
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Function

    Public Function getCongruentStep(ByVal id As String) As Integer
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Function

    Public Function findShortestMeasure(ByVal mes As String) As String
        Throw New NotSupportedException("Geometry engine is not part of this edition")
    End Function

    Public Sub New(ByVal inTxt As String)
        If inTxt IsNot Nothing Then _text = inTxt
    End Sub

End Class
